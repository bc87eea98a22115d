' Resolves the ChartTitle step of a script element path on an Excel chart. The class is exported
' through MEF as an IElementResolver, and initializeMetadata registers its single action. When the
' previous step in the accessor chain produced a chart result, the action reads that chart's
' ChartTitle and wraps it as a chart-title result for the next step.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ChartTitleResolver
    Inherits AbstractExcelResolver
#Region "Actions"
    Public Class action_chart_charttitle
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The two ids passed here are the same values the outer resolver reports from
            ' SubjectTypeIds and ResultTypeIds: a chart in, a chart title out.
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelChartTitleType.Id)
        End Sub

        Public Overrides Function canHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Global.cyrevan.script.common.Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type id of the previous step's result. Scope, context
            ' and the resolver are not consulted, so any chart result qualifies.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Global.cyrevan.script.common.Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim chart = accessor.prev.result.Obj
            Dim chartTitle = chart.ChartTitle
            ' There is no isSettingValue branch here, unlike ChartTypeResolver, so the title is
            ' read, wrapped and returned in every case.
            accessor.result = ExcelChartTitleType.Result(chartTitle)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region
    Protected Overrides Sub initializeMetadata()
        ' The action is built with Nothing for its attributes.
        Dim actChartCharttitle = New action_chart_charttitle(Nothing)
        _actions.Add(actChartCharttitle)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ChartTitle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelChartTitleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.charttitle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "charttitle"
        End Get
    End Property
End Class
