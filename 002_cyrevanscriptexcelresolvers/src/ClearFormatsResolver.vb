' Lets a script clear the formatting of ten kinds of Excel chart and range objects. The resolver
' is exported through MEF as an IElementResolver, and InitializeMetadata fills the inherited
' _actions list with one nested action per kind. Each action's CanHandle compares the type id of
' the previous element's result with the one kind that action accepts. Execute then takes the
' wrapped COM object from that result and calls ClearFormats on it late-bound. It wraps the return
' value with ObjectType.Result, stores it on the accessor, marks the accessor resolved and returns
' the same value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ClearFormatsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action per subject type, in the same order as the ids in SubjectTypeIds, and
    ''' passes 0 as the attributes argument to each. The shown code lists the same ten kinds in both
    ''' places, so adding a kind means adding a nested action here and its id in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_chartarea_clearformats = New action_chartarea_clearformats(0)
        _actions.Add(action_chartarea_clearformats)
        Dim action_errorbars_clearformats = New action_errorbars_clearformats(0)
        _actions.Add(action_errorbars_clearformats)
        Dim action_floor_clearformats = New action_floor_clearformats(0)
        _actions.Add(action_floor_clearformats)
        Dim action_legendkey_clearformats = New action_legendkey_clearformats(0)
        _actions.Add(action_legendkey_clearformats)
        Dim action_plotarea_clearformats = New action_plotarea_clearformats(0)
        _actions.Add(action_plotarea_clearformats)
        Dim action_point_clearformats = New action_point_clearformats(0)
        _actions.Add(action_point_clearformats)
        Dim action_range_clearformats = New action_range_clearformats(0)
        _actions.Add(action_range_clearformats)
        Dim action_series_clearformats = New action_series_clearformats(0)
        _actions.Add(action_series_clearformats)
        Dim action_trendline_clearformats = New action_trendline_clearformats(0)
        _actions.Add(action_trendline_clearformats)
        Dim action_walls_clearformats = New action_walls_clearformats(0)
        _actions.Add(action_walls_clearformats)
    End Sub

    ''' <summary>
    ''' Matches the Excel member that every nested action invokes on its COM object.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ClearFormats"
        End Get
    End Property

    ''' <summary>
    ''' A single comma-separated string with no spaces: the first two entries join as
    ''' ExcelChartAreaType.Id + "," + ExcelErrorBarsType.Id, and nine commas separate the ten ids.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartAreaType.Id + "," +
                    ExcelErrorBarsType.Id + "," +
                    ExcelFloorType.Id + "," +
                    ExcelLegendKeyType.Id + "," +
                    ExcelPlotAreaType.Id + "," +
                    ExcelPointType.Id + "," +
                    ExcelRangeType.Id + "," +
                    ExcelSeriesType.Id + "," +
                    ExcelTrendlineType.Id + "," +
                    ExcelWallsType.Id
        End Get
    End Property

    ''' <summary>
    ''' A single result type, because every action here wraps the return value of ClearFormats with
    ''' ObjectType.Result instead of discarding it.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id "excel.clearformats" can be read without an instance; the instance TypeId
    ''' property returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.clearformats"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "clearformats"
        End Get
    End Property

    ''' <summary>
    ''' Chart area variant. It passes the key "chartarea", the attributes, the accepted subject id
    ''' and ObjectType.Id as the result id to the base constructor; its nine siblings differ only in
    ''' the key and subject id.
    ''' </summary>
    Public Class action_chartarea_clearformats
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous result's TypeId equals ExcelChartAreaType.Id by plain
        ''' string equality. It reads accessor.prev.result without a null check, so a previous
        ''' element with a result must already exist.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartAreaType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Because comObject is typed Object, ClearFormats is looked up at run time. An exception
        ''' from the call leaves Execute before the accessor's result or resolved flag is touched.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            Dim result = comObject.ClearFormats()
            ' Result is assigned before resolved is set to True, and the same wrapped value is
            ' both stored on the accessor and returned to the caller.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Error bars variant, keyed "errorbars" and accepting only ExcelErrorBarsType.Id.
    ''' </summary>
    Public Class action_errorbars_clearformats
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("errorbars", attributes, ExcelErrorBarsType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Only an exact ExcelErrorBarsType.Id match returns True; every other type id falls
        ''' through to False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelErrorBarsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            Dim result = comObject.ClearFormats()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Floor variant, keyed "floor" and accepting only ExcelFloorType.Id.
    ''' </summary>
    Public Class action_floor_clearformats
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("floor", attributes, ExcelFloorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelFloorType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Any return value from the late-bound call is kept and wrapped, even when it carries no
        ''' useful data.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            Dim result = comObject.ClearFormats()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Legend key variant, keyed "legendkey" and accepting only ExcelLegendKeyType.Id.
    ''' </summary>
    Public Class action_legendkey_clearformats
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelLegendKeyType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            Dim result = comObject.ClearFormats()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Plot area variant, keyed "plotarea" and accepting only ExcelPlotAreaType.Id.
    ''' </summary>
    Public Class action_plotarea_clearformats
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' The resolver, scope and context parameters are not consulted; only the previous result's
        ''' type id decides.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPlotAreaType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            Dim result = comObject.ClearFormats()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Point variant, keyed "point" and accepting only ExcelPointType.Id.
    ''' </summary>
    Public Class action_point_clearformats
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPointType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            Dim result = comObject.ClearFormats()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Range variant, keyed "range"; ClearNotesResolver and ClearOutlineResolver use the same key
    ''' and subject id with different Excel members.
    ''' </summary>
    Public Class action_range_clearformats
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The previous result must hold a range COM object, because the member lookup happens only
        ''' at run time and fails only when the script runs.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            Dim result = comObject.ClearFormats()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Series variant, keyed "series" and accepting only ExcelSeriesType.Id.
    ''' </summary>
    Public Class action_series_clearformats
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelSeriesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            Dim result = comObject.ClearFormats()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Trendline variant, keyed "trendline" and accepting only ExcelTrendlineType.Id.
    ''' </summary>
    Public Class action_trendline_clearformats
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelTrendlineType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            Dim result = comObject.ClearFormats()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Walls variant, keyed "walls" and accepting only ExcelWallsType.Id; it is the last action
    ''' registered in InitializeMetadata.
    ''' </summary>
    Public Class action_walls_clearformats
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("walls", attributes, ExcelWallsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWallsType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Like the other nine actions, it sets accessor.resolved to True only after the COM call
        ''' returns normally.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            Dim result = comObject.ClearFormats()
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
