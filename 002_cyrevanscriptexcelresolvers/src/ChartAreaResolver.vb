' Resolves the ChartArea element of an Excel chart for the script engine, exported through MEF as
' an IElementResolver. A single action, registered in InitializeMetadata, accepts only a previous
' result of the chart type. It replaces that result with the chart's ChartArea, wrapped as a
' chart-area result. The element is read-only, because Execute never checks for assignment.
Imports System.ComponentModel.Composition
Imports cyrevan.script.excel
Imports cyrevan.script.common
Imports cyrevan.script

<Export(GetType(IElementResolver))> _
Public Class ChartAreaResolver
    Inherits AbstractExcelResolver

    Protected Overloads Overrides Sub InitializeMetadata()
        Dim a = New action_chart_chartarea(0)
        _actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ChartArea"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelChartAreaType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.chartarea"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "chartarea"
        End Get
    End Property

    '///////////////////////////////////////////////////////////////////////

    Public Class action_chart_chartarea
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelChartAreaType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only when the previous step produced a chart. ExcelChartType.Id is also the
            ' one id in SubjectTypeIds.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The member is read and wrapped the same way whether or not the accessor is setting a
        ''' value, so any assigned value is ignored.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            With accessor.prev.result.Obj
                Dim val = .ChartArea
                accessor.result = ExcelChartAreaType.Result(val)
                accessor.resolved = True
            End With
            Return accessor.result
        End Function
    End Class

End Class
