' Exposes the ShowPivotChartActiveFields flag of an Excel workbook to scripts as
' "excel.showpivotchartactivefields". One parameterless action is registered. It matches when the
' preceding element is a workbook. Execute checks isSettingValue: an assignment converts and
' writes the value and returns the workbook's own result, while a read returns the current flag as
' a Boolean.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ShowPivotChartActiveFieldsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The workbook action is the only one registered, so no other subject type resolves this
        ' property.
        Dim action_showpivotchartactivefields_workbook As New action_workbook_showpivotchartactivefields(0)
        _actions.Add(action_showpivotchartactivefields_workbook)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowPivotChartActiveFields"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showpivotchartactivefields"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showpivotchartactivefields"
        End Get
    End Property


    Public Class action_workbook_showpivotchartactivefields
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor gets the label, the attributes and the workbook and Boolean
            ' type ids, which mirror SubjectTypeIds and ResultTypeIds.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value comes from accessor.value.BooleanVal, is passed through
                ' ScriptUtils.UndoubleQuotes and is stored on the workbook.
                Dim b = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.ShowPivotChartActiveFields = b
                ' Handing back the previous result keeps a chained expression on the workbook
                ' after the assignment, instead of continuing from the Boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.ShowPivotChartActiveFields
                ' On a read, BooleanType.Result wraps the flag so the value carries the Boolean
                ' type id for the next step.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
