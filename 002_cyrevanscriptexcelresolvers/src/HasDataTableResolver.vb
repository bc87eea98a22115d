' Lets scripts read and assign the HasDataTable flag of an Excel chart. The exported resolver
' registers one action. Its CanHandle accepts only a previous result typed as a chart. Its Execute
' branches on isSettingValue: it either writes the flag or wraps the current flag as a Boolean.
' Both branches set resolved and return the accessor's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class HasDataTableResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasDataTable"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasdatatable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasdatatable"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Registers a single action, because the chart type is the only subject this resolver
        ' lists.
        Dim action_chart_hasdatatable As New action_chart_hasdatatable(0)
        _actions.Add(action_chart_hasdatatable)
    End Sub

    Public Class action_chart_hasdatatable
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' Only a chart-typed previous result is accepted. All other type ids get False.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, _
                                          accessor As ElementAccessor) As Object
            ' Writes the flag when the accessor carries a value. The accessor's result is then
            ' left as the chart itself, not the value written.
            If accessor.isSettingValue Then
                ' The supplied BooleanVal goes through ScriptUtils.UndoubleQuotes before it
                ' reaches the chart.
                Dim argval = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.HasDataTable = argval
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Without a value to set, reads HasDataTable and wraps it with BooleanType.Result.
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.HasDataTable
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
