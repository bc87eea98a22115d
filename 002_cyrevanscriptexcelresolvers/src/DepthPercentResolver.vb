' Exposes a chart's DepthPercent setting to scripts as an integer that can be both read and
' written. One action is registered for the chart type, and its Execute branches on whether the
' accessor is setting a value. Writes assign to the chart and leave the chart as the step's
' result, while reads wrap the current value as an integer result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))> _
Public Class DepthPercentResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_chart_depthpercent As New action_chart_depthpercent(0)
        _actions.Add(action_chart_depthpercent)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DepthPercent"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.depthpercent"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "depthpercent"
        End Get
    End Property

    Public Class action_chart_depthpercent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim av = accessor.prev.result.Obj
                ' The incoming integer is converted to text with CType and run through
                ' ScriptUtils.UndoubleQuotes before assignment, the same sequence the
                ' string-valued setters in these resolvers use.
                Dim ax = CType(accessor.value.IntegerVal, String)
                ax = ScriptUtils.UndoubleQuotes(ax)
                av.DepthPercent = ax
                ' The step evaluates to the chart itself, not to the new percentage, so further
                ' members can be applied to the same chart.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim av = accessor.prev.result.Obj
                Dim ax = av.DepthPercent
                ' Reads report the value through IntegerType, whatever form the value was written
                ' in.
                accessor.result = IntegerType.Result(ax)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
