' Resolves the ChartType step of a script element path for both Excel charts and chart series, and
' supports both reading and assignment. The class is exported through MEF as an IElementResolver,
' and initializeMetadata registers two actions: one keyed on a chart result and one on a series
' result. Each action's canHandle checks the type id of the previous step's result. Its execute
' then either writes a new chart type onto that object or reads the current one and wraps it as an
' XlChartType result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ChartTypeResolver
    Inherits AbstractExcelResolver

#Region "Actions"

    Public Class action_chart_charttype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is a chart and the result an XlChartType, the same ids the outer
            ' resolver lists in SubjectTypeIds and ResultTypeIds.
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelXlChartTypeType.Id)
        End Sub

        Public Overrides Function canHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Global.cyrevan.script.common.Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Global.cyrevan.script.common.Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' On assignment, the script value is passed through ScriptUtils.UndoubleQuotes and
            ' stored directly as ChartType. The result stays the chart itself rather than the new
            ' type, so a following step still operates on the chart.
            If accessor.isSettingValue Then
                Dim newValue = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim chart = accessor.prev.result.Obj
                chart.ChartType = newValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' On a read, the current ChartType is wrapped by ExcelXlChartTypeType.Result so
                ' later steps see it under the XlChartType type id.
                Dim chart = accessor.prev.result.Obj
                Dim chartType = chart.ChartType
                accessor.result = ExcelXlChartTypeType.Result(chartType)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_series_charttype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Mirrors the chart action but is keyed on a series result. Apart from the subject
            ' type id and the name passed here, the two actions share the same logic.
            MyBase.New("series", attributes, ExcelSeriesType.Id, ExcelXlChartTypeType.Id)
        End Sub

        Public Overrides Function canHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Global.cyrevan.script.common.Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Global.cyrevan.script.common.Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' This follows the same set path as for charts: the series stays the result after
                ' its ChartType is overwritten.
                Dim newValue = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim series = accessor.prev.result.Obj
                series.ChartType = newValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim series = accessor.prev.result.Obj
                Dim chartType = series.ChartType
                accessor.result = ExcelXlChartTypeType.Result(chartType)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

#End Region
    Protected Overrides Sub initializeMetadata()
        ' Both actions are created with Nothing attributes and kept in _actions. Each one's
        ' canHandle accepts only its own subject type id.
        Dim actChartCharttype = New action_chart_charttype(Nothing)
        _actions.Add(actChartCharttype)

        Dim actSeriesCharttype = New action_series_charttype(Nothing)
        _actions.Add(actSeriesCharttype)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ChartType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Both subject ids are joined into one comma-separated string, the chart id, a comma,
            ' then the series id, matching the two actions registered in initializeMetadata.
            Return ExcelChartType.Id & "," & ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.charttype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "charttype"
        End Get
    End Property
End Class
