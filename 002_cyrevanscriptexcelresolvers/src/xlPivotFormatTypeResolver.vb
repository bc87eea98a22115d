' Maps an Excel value to an XlPivotFormatType value. The result it produces carries
' ExcelXlPivotFormatTypeType.Id, and that is exactly the SubjectTypeIds of the constant resolvers
' such as xlPTClassic and xlReport1. Those constants therefore become reachable through this
' resolver. It is exported through MEF as an IElementResolver and has one parameterless action.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))> Public Class XlPivotFormatTypeResolver : Inherits AbstractExcelResolver
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Here the subject is ExcelType and the result is ExcelXlPivotFormatTypeType. These
            ' match SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPivotFormatTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No value is attached, only a type id. The returned Result acts as a typed marker,
            ' which later resolvers keyed on that id can take as their subject.
            accessor.result = New Result()
            accessor.result.TypeId = ExcelXlPivotFormatTypeType.Id
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        ' The action is registered with ResolverActionAttributes.None, whereas each constant
        ' resolver registers its action with Normal.
        Dim action0 As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add( action0 )
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlPivotFormatType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPivotFormatTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    ''' <summary>
    ''' This string is the prefix of the constant resolvers' Ids. For example,
    ''' "excel.xlpivotformattype" + "." + "xlreport1" gives the xlReport1 Id.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpivotformattype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlpivotformattype"
        End Get
    End Property
End Class
