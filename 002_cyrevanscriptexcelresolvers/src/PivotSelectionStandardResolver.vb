' Gives scripts read and write access to a pivot table's PivotSelectionStandard member as a
' string. A single nested action is registered in InitializeMetadata. It accepts the previous step
' only when its type id is the pivot table id, then either assigns or reads depending on
' accessor.isSettingValue. Writes pass the script value through ScriptUtils.UndoubleQuotes first
' and keep the pivot table as the result. Reads convert the member with CStr into a string result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PivotSelectionStandardResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotSelectionStandard"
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
            Return "excel.pivotselectionstandard"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivotselectionstandard"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_pivottable_pivotselectionstandard(Nothing))
    End Sub

    Public Class action_pivottable_pivotselectionstandard
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelPivotTableType.Id
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue selects between the write path, which consumes accessor.value, and
            ' the read path, which ignores it.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.PivotSelectionStandard = value
                ' The subject is kept as the result after the write, so the assigned text is not
                ' what the accessor returns.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim prop = obj.PivotSelectionStandard()
                accessor.result = StringType.Result(CStr(prop))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
