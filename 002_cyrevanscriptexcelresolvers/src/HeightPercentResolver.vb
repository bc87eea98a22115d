' Gets or sets HeightPercent of a chart object as an integer for the script engine, exported via
' MEF as an IElementResolver. One action is registered and is chosen only when the preceding chain
' result carries the chart type id. Writes pass the script's integer through UndoubleQuotes and
' return the chart. Reads wrap the late-bound property value through IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class HeightPercentResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Registers the single action, with Nothing for its attributes.
        Dim a1 As New action_chart_heightpercent(Nothing)
        _actions.Add(a1)


    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "HeightPercent"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.heightpercent"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "heightpercent"
        End Get
    End Property
#Region "actions"

    Public Class action_chart_heightpercent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Rejects any preceding result whose type id is not the chart type.
            If Not accessor.Prev.Result.TypeId = ExcelChartType.Id Then Return False
            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The integer is unquoted before assignment, as in the other integer and boolean
                ' setters here.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim chart As Object = accessor.Prev.Result.Obj
                chart.HeightPercent = value
                ' The chart is returned rather than the percentage, so later chain members act on
                ' the same chart.
                accessor.result = accessor.Prev.Result
                accessor.resolved = True
            Else
                Dim chart As Object = accessor.Prev.Result.Obj
                ' Late-bound read: HeightPercent is resolved on the Object at run time.
                Dim value = chart.HeightPercent
                accessor.result = cyrevan.script.common.IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class
#End Region

End Class
