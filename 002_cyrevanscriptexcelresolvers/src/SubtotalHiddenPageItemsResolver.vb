' Reads or writes the SubtotalHiddenPageItems property of an Excel pivot table from a script and
' reports it as a boolean. The exported resolver registers one action with no declared parameters.
' That action accepts elements chained after a pivot table result and uses accessor.isSettingValue
' to choose between assigning and reading.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class SubtotalHiddenPageItemsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivottable_subtotalhiddenpageitems As New action_pivottable_subtotalhiddenpageitems(Nothing)
        _actions.Add(action_pivottable_subtotalhiddenpageitems)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SubtotalHiddenPageItems"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.subtotalhiddenpageitems"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "subtotalhiddenpageitems"
        End Get
    End Property

    Public Class action_pivottable_subtotalhiddenpageitems
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' The action applies only when the previous result's type id matches the pivot table type.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned boolean is converted with CStr and passed through UndoubleQuotes,
                ' so the late-bound property receives a string.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim target As Object = accessor.prev.result.Obj
                target.SubtotalHiddenPageItems = value
                ' After an assignment the accessor hands back the pivot table's own result rather
                ' than a boolean, so a following element keeps working on the same pivot table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim target As Object = accessor.prev.result.Obj
                Dim result As Object = target.SubtotalHiddenPageItems
                ' The value is read through the late-bound property, and BooleanType.Result wraps
                ' it without any conversion here.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
