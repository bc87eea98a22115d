' Exposes Chart.ApplyLayout to scripts with one or two arguments. InitializeMetadata declares the
' Layout (integer) and ChartType parameters on a single action, and CanHandle accepts that action
' when the previous element yielded a chart. Execute parses the supplied arguments and makes a
' late-bound ApplyLayout call on the chart object. It then passes the chart's own result on as
' this element's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves the ApplyLayout([Layout],[ChartType]) command of the Chart element
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ApplyLayoutResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim act As action_chart_applylayout = New action_chart_applylayout(ResolverActionAttributes.None)
        Dim param As ElementResolverParameter
        ' Parameters are added in the positional order Execute reads them, so Layout maps to
        ' param1 and ChartType to param2; reordering these Add calls would no longer match that
        ' mapping.
        param = New ElementResolverParameter("Layout", IntegerType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("ChartType", ObjectType.Id, False)
        act.Add(param)
        _actions.Add(act)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ApplyLayout"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.applylayout"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ApplyLayoutResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "applylayout"
        End Get
    End Property

    ''' <summary>
    ''' chart.applylayout([Layout],[ChartType])
    ''' </summary>
    Public Class action_chart_applylayout
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is compared, so any element whose result
            ' carries ExcelChartType.Id qualifies, whatever the argument count.
            If accessor.[prev].result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        'execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The branch is chosen by argument count. With zero or more than two arguments neither
            ' branch runs: ApplyLayout is not called, resolved is not set here, and whatever
            ' accessor.result already held is returned.
            If accessor.Has1Params Then
                Dim obj As Object = accessor.[prev].result.Obj
                ' Each raw script argument goes through ScriptUtils.ParseAccessorParam before it
                ' reaches the late-bound call.
                Dim [Layout] As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.ApplyLayout([Layout])
                ' The previous result is reused, so after chart.applylayout(3) this element's
                ' value is still the chart rather than an empty result.
                accessor.result = accessor.[prev].result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.[prev].result.Obj
                Dim [Layout] As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ChartType As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Both values are passed positionally, so ChartType can only be supplied together
                ' with Layout.
                obj.ApplyLayout([Layout], ChartType)
                accessor.result = accessor.[prev].result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
