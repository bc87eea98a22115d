' Resolves the Chart element from three kinds of Excel subject (a chart object, a shape and a
' shape range), exported through MEF as an IElementResolver. InitializeMetadata registers one
' action per subject. Each action's CanHandle accepts only a previous result of its own type id.
' Every action does the same read: it takes the Chart member of the previous result's object and
' wraps it as a chart result. ChartArea, ChartGroups, ChartObjects and ChartStyle all accept that
' chart result as their subject. No action here handles assignment.
Imports System.ComponentModel.Composition
Imports cyrevan.script.excel
Imports cyrevan.script.common
Imports cyrevan.script

<Export(GetType(IElementResolver))> _
Public Class ChartResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The three actions map one-to-one onto the three ids joined in SubjectTypeIds, so keep the
    ''' two in step when adding a subject.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeMetadata()
        Dim a = New action_chartobject_chart(0)
        _actions.Add(a)

        Dim b = New action_shape_chart(0)
        _actions.Add(b)

        Dim c = New action_shaperange_chart(0)
        _actions.Add(c)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Chart"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the three ids with commas, in the same order as the actions are registered.
            Return ExcelChartObjectType.Id & "," & ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.chart"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "chart"
        End Get
    End Property

    '/////////////////////////////////////////////////////////////////////////

    Public Class action_chartobject_chart
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ExcelChartType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads Chart on the chart object and wraps it with ExcelChartType.Result, so the next
        ''' step in the chain sees the chart type id.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            With accessor.prev.result.Obj
                Dim val = .Chart
                accessor.result = ExcelChartType.Result(val)
                accessor.resolved = True
            End With
            Return accessor.result
        End Function
    End Class

    Public Class action_shape_chart
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelChartType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a shape result. A shape range has a different type id and is matched by
            ' action_shaperange_chart.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            With accessor.prev.result.Obj
                Dim val = .Chart
                accessor.result = ExcelChartType.Result(val)
                accessor.resolved = True
            End With
            Return accessor.result
        End Function
    End Class

    Public Class action_shaperange_chart
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelChartType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same read as the other two actions; any value being assigned is not looked at.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            With accessor.prev.result.Obj
                Dim val = .Chart
                accessor.result = ExcelChartType.Result(val)
                accessor.resolved = True
            End With
            Return accessor.result
        End Function
        End Class
End Class
