' Resolves a PlotOrder element on an Excel chart series, for reading and assignment. The single
' action accepts the element only when the previous result is tagged as a series. Execute either
' writes PlotOrder on that series and keeps the series as the result, or reads PlotOrder and wraps
' it as an integer result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PlotOrderResolver
    Inherits AbstractExcelResolver

    Public Class action_series_plotorder
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares ExcelSeriesType.Id as the subject and IntegerType.Id as the result,
            ' matching SubjectTypeIds and ResultTypeIds.
            MyBase.New("series", attributes, ExcelSeriesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Select Case accessor.prev.result.TypeId
                Case ExcelSeriesType.Id
                    Return True
            End Select
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Assignment takes the integer value, passes it through UndoubleQuotes into a
                ' String, and stores that into PlotOrder. The series stays the result, so a
                ' chained element still resolves against the series.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                accessor.prev.result.Obj.PlotOrder = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' A read wraps the current PlotOrder in IntegerType.Result; resolved is set on
                ' both branches, so the accessor always reports the element as handled.
                Dim obj As Object = accessor.prev.result.Obj.PlotOrder
                accessor.result = IntegerType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    Protected Overrides Sub InitializeMetadata()
        ' Registers the single series action, with Nothing as its attributes.
        Dim seriesAction As New action_series_plotorder(Nothing)
        _actions.Add(seriesAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PlotOrder"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.plotorder"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PlotOrderResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "plotorder"
        End Get
    End Property

End Class
