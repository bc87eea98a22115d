' Resolves a PlotBy element on an Excel chart, for reading and assignment. The single action
' accepts the element only when the previous result is tagged as a chart. On assignment it stores
' the quote-stripped value and keeps the chart as the result. On read it wraps the value in the
' row/column type so later elements resolve against that type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PlotByResolver
    Inherits AbstractExcelResolver

    Public Class action_chart_plotby
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares ExcelXlRowColType.Id as the result, the same id that ResultTypeIds reports.
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelXlRowColType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Select Case accessor.prev.result.TypeId
                Case ExcelChartType.Id
                    Return True
            End Select
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Assignment uses AnyVal, strips surrounding quotes with UndoubleQuotes, and writes
            ' the string into PlotBy. The result is then set back to the chart, so the expression
            ' yields the chart rather than the value.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                accessor.prev.result.Obj.PlotBy = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj.PlotBy
                ' A read tags the raw PlotBy value with ExcelXlRowColType.Result rather than a
                ' generic object type.
                accessor.result = ExcelXlRowColType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    Protected Overrides Sub InitializeMetadata()
        ' Registers the single chart action, with Nothing as its attributes.
        Dim chartAction As New action_chart_plotby(Nothing)
        _actions.Add(chartAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PlotBy"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlRowColType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.plotby"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PlotByResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "plotby"
        End Get
    End Property

End Class
