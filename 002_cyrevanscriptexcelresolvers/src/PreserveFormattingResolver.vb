' Exposes PreserveFormatting as a readable and writable Boolean on two subject kinds: pivot tables
' and query tables. InitializeMetadata registers one nested action per kind, and SubjectTypeIds
' advertises both ids joined by a comma. Each action's CanHandle compares the previous chain
' result's type id with its own kind. Its Execute then either assigns the property on the
' underlying object and passes the subject on, or reads the property and returns a Boolean result.
' The two actions differ only in the label and type id they check; their Execute bodies are
' identical.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PreserveFormattingResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Registers one action per supported subject kind, both with no special attributes.
        _actions.Add(New action_pivottable_preserveformatting(ResolverActionAttributes.None))
        _actions.Add(New action_querytable_preserveformatting(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PreserveFormatting"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This is a comma-joined list of both subject ids, matching the two actions registered
            ' above; adding another subject kind needs an entry here as well as a new action.
            Return ExcelPivotTableType.Id & "," & ExcelQueryTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.preserveformatting"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "preserveformatting"
        End Get
    End Property

    '' PIVOTABLE.PRESERVEFORMATTING
    Class action_pivottable_preserveformatting
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The label, subject id and result id passed to the base class identify this variant
            ' as the pivot-table one.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This action accepts the step only when the previous result is a pivot table; query
            ' tables are left to the other action.
            Return accessor.prev.result.TypeId = ExcelPivotTableType.Id
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '' SET PROPERTY
            If accessor.isSettingValue Then
                ' The value to store is the incoming BooleanVal after ScriptUtils.UndoubleQuotes
                ' is applied.
                Dim param1 = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                ' The property is resolved by name at run time on whatever object the pivot-table
                ' result wraps.
                obj.PreserveFormatting = param1
                ' Returning the subject rather than the new value keeps later chain steps pointed
                ' at the same pivot table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            '' GET PROPERTY
            Dim p = accessor.prev.result.Obj
            Dim result = p.PreserveFormatting
            ' A read wraps the current setting as a Boolean script result.
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Class action_querytable_preserveformatting
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This is the same shape as the pivot-table action, with the query-table label and id
            ' instead.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This action accepts only a preceding query-table result, which is the counterpart of
            ' the pivot-table check.
            Return accessor.prev.result.TypeId = ExcelQueryTableType.Id
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '' SET PROPERTY
            If accessor.isSettingValue Then
                ' The incoming BooleanVal goes through ScriptUtils.UndoubleQuotes before
                ' assignment.
                Dim param1 = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.PreserveFormatting = param1
                ' A set passes the query table itself on as the step's result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            '' GET PROPERTY
            Dim p = accessor.prev.result.Obj
            Dim result = p.PreserveFormatting
            ' A read returns the property as a Boolean-typed result.
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
