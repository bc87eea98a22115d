' Lets a script call DataSeries on a range with zero to six arguments and returns whatever the
' call yields as a generic object result. InitializeMetadata builds one action, attaches six named
' parameters in the call's positional order, and registers it. At run time CanHandle accepts the
' step only when the previous result is a range. Execute picks a branch from the accessor's
' parameter count, parses each supplied argument with ScriptUtils.ParseAccessorParam, and makes a
' late-bound call passing exactly that many arguments.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DataSeriesResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_range_dataseries As New action_range_dataseries(ResolverActionAttributes.None)
        ' Parameters are added in the order Rowcol, Type, Date, Step, Stop, Trend. Execute passes
        ' accessor.param1 through param6 to DataSeries in those same positions, so this order
        ' describes what each position means.
        Dim rowcol As New ElementResolverParameter("Rowcol", ObjectType.Id, False)
        action_range_dataseries.Add(rowcol)
        ' Only Type and Date carry specific Excel type ids; the other four accept the generic
        ' ObjectType.
        Dim dType As New ElementResolverParameter("Type", ExcelXlDataSeriesTypeType.Id, False)
        action_range_dataseries.Add(dType)
        Dim date_ As New ElementResolverParameter("Date", ExcelXlDataSeriesDateType.Id, False)
        action_range_dataseries.Add(date_)
        Dim step_ As New ElementResolverParameter("Step", ObjectType.Id, False)
        action_range_dataseries.Add(step_)
        Dim stop_ As New ElementResolverParameter("Stop", ObjectType.Id, False)
        action_range_dataseries.Add(stop_)
        Dim trend As New ElementResolverParameter("Trend", ObjectType.Id, False)
        action_range_dataseries.Add(trend)
        ' DataSeries(Rowcol, Type, Date, Step, Stop, Trend) 
        _actions.Add(action_range_dataseries)

    End Sub

    Public Class action_range_dataseries
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type is ObjectType rather than a specific Excel type, so later steps
            ' receive an untyped wrapper around the returned value.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The tests run from Has0Params upward, and the first one that passes selects the
            ' branch. For example, a call with three arguments fails the first three tests, parses
            ' param1 to param3 and invokes obj.DataSeries(p1, p2, p3), leaving Step, Stop and
            ' Trend unsupplied.
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' With no parameters, the member is invoked without arguments, still through late
                ' binding on the Object-typed range.
                Dim value As Object = obj.DataSeries
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' Each raw parameter goes through ParseAccessorParam before the call, so the
                ' late-bound call receives parsed values rather than the accessor's own parameter
                ' objects.
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value As Object = obj.DataSeries(p1)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value As Object = obj.DataSeries(p1, p2)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value As Object = obj.DataSeries(p1, p2, p3)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value As Object = obj.DataSeries(p1, p2, p3, p4)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value As Object = obj.DataSeries(p1, p2, p3, p4, p5)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' This six-argument branch supplies every parameter listed in InitializeMetadata.
                Dim value As Object = obj.DataSeries(p1, p2, p3, p4, p5, p6)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If


            ' Whichever branch ran has stored its wrapped value in accessor.result, which is
            ' returned here.
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataSeries"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.dataseries"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return DataSeriesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dataseries"
        End Get
    End Property

End Class
