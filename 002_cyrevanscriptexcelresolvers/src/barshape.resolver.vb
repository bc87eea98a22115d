' Exposes a BarShape element to scripts for two kinds of subject, charts and series, with one
' nested action for each. InitializeMetadata puts both actions into the shared _actions list,
' chart first. During resolution, each action's CanHandle compares the type id of the previous
' step's result with its own subject type. Its Execute then reads or writes the BarShape property
' of the object that result holds. Reads come back wrapped as ExcelXlBarShapeType results, while
' writes hand back the previous result. The Export attribute lets MEF composition discover the
' class as an IElementResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class BarShapeResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each action accepts only results whose type id equals its own subject id, so this list is
    ''' what gives the resolver its chart and series coverage.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 As action_chart_barshape = New action_chart_barshape(0)
        _actions.Add(action_0)
        Dim action_1 As action_series_barshape = New action_series_barshape(0)
        _actions.Add(action_1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BarShape"
        End Get
    End Property

    ''' <summary>
    ''' Lists both subject type ids joined by a single comma with no spaces, one id for each
    ''' registered action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id + "," + ExcelSeriesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Both actions declare this same result type, so BarShape reads from a chart or a series
    ''' produce the same kind of value.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlBarShapeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.barshape"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "barshape"
        End Get
    End Property

    Public Class action_chart_barshape : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelXlBarShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id decides the match; the resolver, scope and
            ' context arguments play no part.
            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' On assignment, the script value is passed through UndoubleQuotes and stored as a
            ' string. The previous result is returned instead of the new value, so any further
            ' steps still address the same chart.
            If (accessor.isSettingValue) Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim container = accessor.prev.result.Obj
                container.BarShape = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim container = accessor.prev.result.Obj
                Dim prop = container.BarShape
                ' On a read, the raw property value is wrapped as an ExcelXlBarShapeType result so
                ' that a following step can match on that type id.
                accessor.result = ExcelXlBarShapeType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_series_barshape : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ExcelXlBarShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same test as the chart action but against the series type id; this is what routes
            ' series subjects to this action instead.
            If (accessor.prev.result.TypeId = ExcelSeriesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Follows the chart action's Execute step for step: setting returns the series result
            ' itself, and getting wraps BarShape as ExcelXlBarShapeType.
            If (accessor.isSettingValue) Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim container = accessor.prev.result.Obj
                container.BarShape = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim container = accessor.prev.result.Obj
                Dim prop = container.BarShape
                accessor.result = ExcelXlBarShapeType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
