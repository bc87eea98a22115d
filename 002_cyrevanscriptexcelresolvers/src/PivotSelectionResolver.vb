' Exposes a pivot table's PivotSelection member as a string element that scripts can both read and
' assign. The resolver declares a pivot table subject and a string result and registers one nested
' action. CanHandle admits only a previous result carrying the pivot table type id, and Execute
' branches on accessor.isSettingValue. An assignment writes the unquoted string to the pivot
' table, while a read converts the member with CStr and wraps it as a string result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PivotSelectionResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotSelection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.pivotselection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivotselection"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_pivottable_pivotselection(Nothing))
    End Sub

    Public Class action_pivottable_pivotselection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelPivotTableType.Id
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.PivotSelection = value
                ' After an assignment the accessor's result is the pivot table itself rather than
                ' the assigned string, so the chain still refers to the subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim prop = obj.PivotSelection()
                ' CStr turns whatever the member returns into a String before it is wrapped as a
                ' StringType result.
                accessor.result = StringType.Result(CStr(prop))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
