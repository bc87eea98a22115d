' Resolves a PlotArea element on an Excel chart, yielding a plot-area-typed result. The single
' action accepts the element only when the previous result is tagged as a chart. It reads PlotArea
' from that chart and wraps the value so later elements in the chain can resolve against a plot
' area. It has no assignment branch.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PlotAreaResolver
    Inherits AbstractExcelResolver

    Public Class action_chart_plotarea
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type ExcelPlotAreaType.Id here matches ResultTypeIds, so the declared and
            ' produced types agree.
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelPlotAreaType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Select Case accessor.prev.result.TypeId
                Case ExcelChartType.Id
                    Return True
            End Select
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute ignores isSettingValue. It always reads PlotArea, and
            ' ExcelPlotAreaType.Result tags the value with the plot area type id that the next
            ' element's CanHandle will test.
            Dim obj As Object = accessor.prev.result.Obj.PlotArea
            accessor.result = ExcelPlotAreaType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    Protected Overrides Sub InitializeMetadata()
        ' Registers the single chart action, with Nothing as its attributes.
        Dim chartAction As New action_chart_plotarea(Nothing)
        _actions.Add(chartAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PlotArea"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelPlotAreaType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.plotarea"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PlotAreaResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "plotarea"
        End Get
    End Property

End Class
