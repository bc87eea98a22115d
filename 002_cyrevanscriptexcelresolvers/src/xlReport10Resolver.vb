' Resolves xlReport10 to a constant integer on an XlPivotFormatType subject. MEF discovers the
' class via its IElementResolver export. InitializeMetadata places one action in _actions. That
' action's CanHandle requires Has0Params, and its Execute returns the integer 9.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))> Public Class xlReport10Resolver : Inherits AbstractExcelResolver
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids here duplicate SubjectTypeIds and ResultTypeIds, so both
            ' places must agree.
            MyBase.New("noparam", attributes, ExcelXlPivotFormatTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Execute does not re-test the parameter count. It records 9 on the accessor, marks
            ' the accessor resolved and returns the same result object.
            accessor.result = IntegerType.Result( 9 )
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
            Return "xlReport10"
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
    ''' The Id is "excel.xlpivotformattype." with the lowercased Name appended. TypeId returns this
    ''' exact value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpivotformattype.xlreport10"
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
