' Resolves the PivotRowAxis element. When the previous script step produced a pivot table, it
' reads that object's PivotRowAxis member and passes the value on as a pivot-axis result. The
' exported class declares the subject and result type ids and registers a single nested action in
' InitializeMetadata. That action's CanHandle checks the previous step's type id, and Execute does
' the read, marks the accessor resolved and returns the new result. Only reading is supported;
' there is no branch for assigning a value.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PivotRowAxisResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotRowAxis"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotAxisType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.pivotrowaxis"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivotrowaxis"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are passed as Nothing, so the action carries only its subject and result type
        ' ids.
        _actions.Add(New action_pivottable_pivotrowaxis(Nothing))
    End Sub

    Public Class action_pivottable_pivotrowaxis
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelPivotAxisType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelPivotTableType.Id
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim prop = obj.PivotRowAxis()
            accessor.result = ExcelPivotAxisType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
