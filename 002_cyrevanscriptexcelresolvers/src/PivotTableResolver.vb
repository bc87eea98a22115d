' Resolves the PivotTable element from any of three subjects: a pivot cell, a pivot layout or a
' range. Each subject kind has its own nested action, and all of them are registered in
' InitializeMetadata. Each action's CanHandle compares the previous step's type id with one
' subject id, and its Execute reads the PivotTable member of that object and wraps it as a pivot
' table result. The three Execute bodies are identical; they differ only in which subject they
' were admitted for. Reading is the only operation.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PivotTableResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotTable"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject ids are joined into one comma-separated string. Each of the three ids
            ' listed here is checked by exactly one of the actions added in InitializeMetadata.
            Return ExcelPivotCellType.Id + "," + ExcelPivotLayoutType.Id + "," + ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.pivottable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivottable"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' There is one action per subject type. A subject added to SubjectTypeIds without a
        ' matching action here would have no CanHandle that accepts it.
        _actions.Add(New action_pivotcell_pivottable(Nothing))
        _actions.Add(New action_pivotlayout_pivottable(Nothing))
        _actions.Add(New action_range_pivottable(Nothing))
    End Sub

    Public Class action_pivotcell_pivottable
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelPivotTableType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Admission is by type id alone, so Execute calls PivotTable on the cell object
            ' without checking further.
            Return accessor.prev.result.TypeId = ExcelPivotCellType.Id
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim prop = obj.PivotTable()
            accessor.result = ExcelPivotTableType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_pivotlayout_pivottable
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotlayout", attributes, ExcelPivotLayoutType.Id, ExcelPivotTableType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelPivotLayoutType.Id
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim prop = obj.PivotTable()
            accessor.result = ExcelPivotTableType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_range_pivottable
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The range action differs from the other two only in its subject type id; its Execute
            ' body is the same.
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelPivotTableType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A range subject is admitted by type id alone, and Execute then calls PivotTable on
            ' the range object with no further check.
            Return accessor.prev.result.TypeId = ExcelRangeType.Id
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim prop = obj.PivotTable()
            accessor.result = ExcelPivotTableType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
