' Supplies xlPTClassic as a fixed integer constant read from an XlPivotFormatType value. The
' Export attribute lets a MEF container discover the class as an IElementResolver.
' InitializeMetadata adds its one action to _actions. That action's CanHandle admits only
' accessors that report Has0Params, and Execute then writes the integer 20 into the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))> Public Class xlPTClassicResolver : Inherits AbstractExcelResolver
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here match SubjectTypeIds and ResultTypeIds
            ' below, so the two pairs should change together.
            MyBase.New("noparam", attributes, ExcelXlPivotFormatTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No parameter check is repeated here. The stored result doubles as the return value,
            ' and resolved is set to True alongside it.
            accessor.result = IntegerType.Result( 20 )
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action0 As New action_noparam(ResolverActionAttributes.Normal)
        Me._actions.Add( action0 )
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPTClassic"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPivotFormatTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id is the parent resolver's Id "excel.xlpivotformattype" plus "." plus the lowercased
    ''' Name, which gives this string. TypeId returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpivotformattype.xlptclassic"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
