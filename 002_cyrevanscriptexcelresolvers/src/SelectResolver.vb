Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' MEF discovers this class through the export attribute and supplies it wherever IElementResolver
''' is imported. Changing the contract type would hide it from those imports.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SelectResolver
    Inherits AbstractExcelResolver
   
    ''' <summary>
    ''' MEF creates the part through this public parameterless constructor, because no constructor
    ''' is marked ImportingConstructor. Action metadata is built in InitializeMetadata, not here.
    ''' </summary>
    Public Sub New()
    End Sub
    
    ''' <summary>
    ''' Registers one select action per Excel subject type, in the same order that SubjectTypeIds
    ''' lists them. Only the actions whose Execute has a one-parameter branch get a "Replace"
    ''' parameter. Execute in the other actions never reads parameters, so a parameter declared for
    ''' them would be ignored.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' _actions is inherited from AbstractExcelResolver. Each action built here is appended
        ' exactly once, so the list ends with 37 entries in the order a1 to a37. The axis action
        ' gets no parameter.
        Dim a1 As New action_axis_select(ResolverActionAttributes.None)
        _actions.Add(a1)

        ' The axis title action is registered right after the axis action. Both use
        ' ResolverActionAttributes.None, as does every other action constructed in this method.
        Dim a2 As New action_axistitle_select(ResolverActionAttributes.None)
        _actions.Add(a2)

        ' The chart action is the first one to receive a parameter. Its constructor passes
        ' EmptyType.Id as the last argument, where the axis action passes ObjectType.Id.
        Dim a3 As New action_chart_select(ResolverActionAttributes.None)
        ' Declared with ObjectType.Id. The value is only converted later, in Execute, by
        ' ScriptUtils.ParseAccessorParam. The same holds for each "Replace" parameter below.
        Dim p3 As New ElementResolverParameter("Replace", ObjectType.Id, False)
        ' The parameter is attached to the action object itself. The following line is a separate
        ' Add, on the resolver's list rather than on the action.
        a3.Add(p3)
        _actions.Add(a3)

        ' The chart area is registered with no parameter, so its Execute always calls Select with
        ' no arguments.
        Dim a4 As New action_chartarea_select(ResolverActionAttributes.None)
        _actions.Add(a4)

        Dim a5 As New action_chartobject_select(ResolverActionAttributes.None)
        ' A new ElementResolverParameter is built for each action that takes Replace, so no
        ' parameter instance is shared between two actions.
        Dim p5 As New ElementResolverParameter("Replace", ObjectType.Id, False)
        a5.Add(p5)
        _actions.Add(a5)

        ' The chart objects collection gets its own Replace declaration, matching the
        ' one-parameter branch in its Execute.
        Dim a6 As New action_chartobjects_select(ResolverActionAttributes.None)
        Dim p6 As New ElementResolverParameter("Replace", ObjectType.Id, False)
        a6.Add(p6)
        _actions.Add(a6)

        ' The charts collection is registered with Replace like the single chart. Both of their
        ' Execute methods keep the incoming subject as the result.
        Dim a7 As New action_charts_select(ResolverActionAttributes.None)
        Dim p7 As New ElementResolverParameter("Replace", ObjectType.Id, False)
        a7.Add(p7)
        _actions.Add(a7)

        Dim a8 As New action_charttitle_select(ResolverActionAttributes.None)
        _actions.Add(a8)

        ' From here to a21, every registration is a bare action with no parameter. Their Execute
        ' methods call Select without arguments.
        Dim a9 As New action_datalabel_select(ResolverActionAttributes.None)
        _actions.Add(a9)

        Dim a10 As New action_datalabels_select(ResolverActionAttributes.None)
        _actions.Add(a10)

        ' The data table action has no parameter. Its Execute discards Select's return and yields
        ' EmptyType.Result().
        Dim a11 As New action_datatable_select(ResolverActionAttributes.None)
        _actions.Add(a11)

        Dim a12 As New action_displayunitlabel_select(ResolverActionAttributes.None)
        _actions.Add(a12)

        Dim a13 As New action_downbars_select(ResolverActionAttributes.None)
        _actions.Add(a13)

        Dim a14 As New action_droplines_select(ResolverActionAttributes.None)
        _actions.Add(a14)

        Dim a15 As New action_errorbars_select(ResolverActionAttributes.None)
        _actions.Add(a15)

        Dim a16 As New action_floor_select(ResolverActionAttributes.None)
        _actions.Add(a16)

        Dim a17 As New action_gridlines_select(ResolverActionAttributes.None)
        _actions.Add(a17)

        Dim a18 As New action_hilolines_select(ResolverActionAttributes.None)
        _actions.Add(a18)

        ' The leader lines action has no parameter and, like the data table, produces an empty
        ' result rather than an object result.
        Dim a19 As New action_leaderlines_select(ResolverActionAttributes.None)
        _actions.Add(a19)

        Dim a20 As New action_legend_select(ResolverActionAttributes.None)
        _actions.Add(a20)

        Dim a21 As New action_legendentry_select(ResolverActionAttributes.None)
        _actions.Add(a21)

        ' The OLE object action gets Replace. Its Execute wraps Select's return as an ObjectType
        ' result in both branches.
        Dim a22 As New action_oleobject_select(ResolverActionAttributes.None)
        Dim p22 As New ElementResolverParameter("Replace", ObjectType.Id, False)
        a22.Add(p22)
        _actions.Add(a22)

        ' The OLE objects collection is declared the same way as the single OLE object, with its
        ' own parameter p23.
        Dim a23 As New action_oleobjects_select(ResolverActionAttributes.None)
        Dim p23 As New ElementResolverParameter("Replace", ObjectType.Id, False)
        a23.Add(p23)
        _actions.Add(a23)

        Dim a24 As New action_plotarea_select(ResolverActionAttributes.None)
        _actions.Add(a24)

        Dim a25 As New action_point_select(ResolverActionAttributes.None)
        _actions.Add(a25)

        ' Range is registered without Replace, unlike the shape, sheet and worksheet actions that
        ' follow.
        Dim a26 As New action_range_select(ResolverActionAttributes.None)
        _actions.Add(a26)

        Dim a27 As New action_series_select(ResolverActionAttributes.None)
        _actions.Add(a27)

        Dim a28 As New action_serieslines_select(ResolverActionAttributes.None)
        _actions.Add(a28)

        ' Shape starts a run of consecutive registrations, a29 to a31, that all carry a Replace
        ' parameter.
        Dim a29 As New action_shape_select(ResolverActionAttributes.None)
        Dim p29 As New ElementResolverParameter("Replace", ObjectType.Id, False)
        a29.Add(p29)
        _actions.Add(a29)

        Dim a30 As New action_shaperange_select(ResolverActionAttributes.None)
        Dim p30 As New ElementResolverParameter("Replace", ObjectType.Id, False)
        a30.Add(p30)
        _actions.Add(a30)

        ' The sheets action gets Replace. Its Execute passes the parsed value straight to Select.
        Dim a31 As New action_sheets_select(ResolverActionAttributes.None)
        Dim p31 As New ElementResolverParameter("Replace", ObjectType.Id, False)
        a31.Add(p31)
        _actions.Add(a31)

        ' Tick labels through walls, a32 to a35, are again bare actions with no parameter.
        Dim a32 As New action_ticklabels_select(ResolverActionAttributes.None)
        _actions.Add(a32)

        Dim a33 As New action_trendline_select(ResolverActionAttributes.None)
        _actions.Add(a33)

        Dim a34 As New action_upbars_select(ResolverActionAttributes.None)
        _actions.Add(a34)

        Dim a35 As New action_walls_select(ResolverActionAttributes.None)
        _actions.Add(a35)

        ' The worksheet action carries Replace, and so does the worksheets action after it.
        Dim a36 As New action_worksheet_select(ResolverActionAttributes.None)
        Dim p36 As New ElementResolverParameter("Replace", ObjectType.Id, False)
        a36.Add(p36)
        _actions.Add(a36)

        ' This is the last registration. With a37, the action count reaches 37, the same as the
        ' number of ids joined in SubjectTypeIds.
        Dim a37 As New action_worksheets_select(ResolverActionAttributes.None)
        Dim p37 As New ElementResolverParameter("Replace", ObjectType.Id, False)
        a37.Add(p37)
        _actions.Add(a37)

    End Sub


    ''' <summary>
    ''' This is the resolver-level name. Each action supplies its own name, such as "axis" or
    ''' "worksheets", as the first argument to its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Select"
        End Get
    End Property


    ''' <summary>
    ''' Shared so the id can be read without an instance. TypeId returns this same property, so the
    ''' shared and instance values cannot differ.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' No instance state is read here, so every call returns the same literal. The constant
            ' is fixed at compile time.
            Return "excel.select"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Built from the subject type of every action registered in InitializeMetadata, in the same
    ''' order, joined by commas with no spaces. An action added there whose type is missing here
    ''' would not appear among the resolver's subject types.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Nothing is cached. Each read concatenates 37 ids with 36 commas, with no leading or
            ' trailing separator. Adding an action means adding both a registration and an id
            ' here, in matching positions.
            Return ExcelAxisType.Id & "," & ExcelAxisTitleType.Id & "," & ExcelChartType.Id & "," & ExcelChartAreaType.Id & "," & ExcelChartObjectType.Id & "," & ExcelChartObjectsType.Id & "," & ExcelChartsType.Id & "," & ExcelChartTitleType.Id & "," & ExcelDataLabelType.Id & "," & ExcelDataLabelsType.Id & "," & ExcelDataTableType.Id & "," & ExcelDisplayUnitLabelType.Id & "," & ExcelDownBarsType.Id & "," & ExcelDropLinesType.Id & "," & ExcelErrorBarsType.Id & "," & ExcelFloorType.Id & "," & ExcelGridlinesType.Id & "," & ExcelHiLoLinesType.Id & "," & ExcelLeaderLinesType.Id & "," & ExcelLegendType.Id & "," & ExcelLegendEntryType.Id & "," & ExcelOLEObjectType.Id & "," & ExcelOLEObjectsType.Id & "," & ExcelPlotAreaType.Id & "," & ExcelPointType.Id & "," & ExcelRangeType.Id & "," & ExcelSeriesType.Id & "," & ExcelSeriesLinesType.Id & "," & ExcelShapeType.Id & "," & ExcelShapeRangeType.Id & "," & ExcelSheetsType.Id & "," & ExcelTickLabelsType.Id & "," & ExcelTrendlineType.Id & "," & ExcelUpBarsType.Id & "," & ExcelWallsType.Id & "," & ExcelWorksheetType.Id & "," & ExcelWorksheetsType.Id
        End Get
    End Property
    ''' <summary>
    ''' This returns a single id with no separator, unlike the comma-joined SubjectTypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' This is one key for the whole resolver. None of the action classes below supplies an image
    ''' key of its own.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "select"
        End Get
    End Property


    ''' <summary>
    ''' Selects an axis. Takes no parameters; Select's return value is wrapped as an ObjectType
    ''' result and replaces the subject.
    ''' </summary>
    Public Class action_axis_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments are the action name, the attributes chosen in InitializeMetadata, the
            ' subject id that CanHandle tests, and ObjectType.Id, which matches the
            ' ObjectType.Result that Execute produces.
            MyBase.New("axis", attributes, ExcelAxisType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matching uses only the exact TypeId of the previous result, and parameters are not
        ''' inspected. accessor.prev.result is dereferenced without a check, so a missing previous
        ''' result raises NullReferenceException instead of returning False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' VB's = on strings follows the project's Option Compare setting. Under the default
            ' Binary setting, an id that differs only in letter case does not match, and the
            ' method returns False.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj holds the wrapped Excel object and is typed Object, so the Select call below
            ' binds late at run time, which only compiles with Option Strict Off. If the object
            ' has no Select member, the call throws at run time instead of failing the build.
            ' Every action in this file relies on this.
            Dim c As Object = accessor.prev.result.Obj
            ' The value Excel returns from Select is kept here and becomes the new result, so the
            ' chain continues from it rather than from the axis.
            Dim r As Object = c.Select()
            ' result is written first and resolved second. A caller that sees resolved as True
            ' therefore also finds the new result already in place.
            accessor.result = ObjectType.Result(r)
            ' No Try block surrounds the Select call, so an exception raised by Excel propagates
            ' before this line. In that case resolved and result keep whatever values they had.
            accessor.resolved = True
            ' The value returned is the one just stored on the accessor, so a caller can read the
            ' outcome from either.
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelAxisTitleType.
    ''' </summary>
    Public Class action_axistitle_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Only the name and subject id differ from the axis action. The result id is again
            ' ObjectType.Id.
            MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches only an axis title. Each action class tests exactly one subject id, so
            ' an axis result goes to action_axis_select instead.
            If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The subject object comes from the previous result alone. The resolver, scope and
            ' context arguments are not used anywhere in this method.
            Dim c As Object = accessor.prev.result.Obj
            Dim r As Object = c.Select()
            ' Whatever Select returned, including Nothing, is passed to ObjectType.Result without
            ' a check here.
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Selects a chart and takes an optional Replace argument. Unlike the actions that wrap
    ''' Select's return value, this one discards it in both branches and passes the incoming chart
    ''' subject on as the result. Whatever follows in the script still works on the same chart.
    ''' </summary>
    Public Class action_chart_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The last constructor argument is EmptyType.Id. Every action that passes EmptyType.Id
            ' either keeps the incoming subject, as this one does, or yields EmptyType.Result().
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Once this returns True, Execute reads prev.result.Obj as the chart without testing
            ' its type again.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Example: a script step with no arguments takes the first branch and calls Select(). A
        ''' step with one argument takes the second branch and calls Select(p11).
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Has0Params is tested first, then Has1Params. When neither holds, Select is never
            ' called, resolved is not set here, and whatever accessor.result already holds is
            ' returned unchanged.
            If accessor.Has0Params Then
                Dim c As Object = accessor.prev.result.Obj
                ' This is called as a statement, so no local ever receives Select's return value.
                c.Select()
                ' The previous result is assigned as it is, and Select's return value never
                ' reaches the script.
                accessor.result = accessor.prev.result
                ' resolved becomes True only after Select has returned. An exception from Excel
                ' skips this line.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                ' Each branch declares its own locals, so the subject is read again here instead
                ' of sharing c from the first branch.
                Dim c1 As Object = accessor.prev.result.Obj
                ' The raw script argument goes through ScriptUtils.ParseAccessorParam before it is
                ' handed to Excel as the Replace argument of Select.
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Whatever ScriptUtils.ParseAccessorParam returns is passed to Select as is. No
                ' type check or conversion happens in this method.
                c1.Select(p11)
                ' Trace: the previous result matched ExcelChartType.Id in CanHandle. After this
                ' assignment, accessor.result.TypeId is that same id, so the script's next step
                ' again sees a chart.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelChartAreaType.
    ''' </summary>
    Public Class action_chartarea_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is ExcelChartAreaType.Id and the result id is ObjectType.Id, the same
            ' pairing as the axis action.
            MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches chart areas only. A plot area is handled by action_plotarea_select,
            ' which tests ExcelPlotAreaType.Id.
            If accessor.prev.result.TypeId = ExcelChartAreaType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' There is no branch on the parameter count. Even if the script passed arguments,
            ' Select is called with none, and the arguments are ignored.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Selects a chart object and takes an optional Replace argument. Unlike action_chart_select,
    ''' both branches wrap Select's return value as an ObjectType result, which replaces the
    ''' subject.
    ''' </summary>
    Public Class action_chartobject_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' InitializeMetadata attaches p5 to this action. The result id here is ObjectType.Id,
            ' not the EmptyType.Id used by the chart action.
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is an exact id test on the single chart object type. The chart objects
            ' collection has its own action with its own id.
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' As in action_chart_select, when neither Has0Params nor Has1Params holds, nothing is
            ' selected and resolved is not set here.
            If accessor.Has0Params Then
                Dim c As Object = accessor.prev.result.Obj
                ' In the zero-argument path, Select's return value r, not the chart object,
                ' becomes the wrapped result.
                Dim r As Object = c.Select()
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim c1 As Object = accessor.prev.result.Obj
                ' param1 is the only argument read. Has1Params has already chosen this branch
                ' before param1 is parsed.
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' r1 is wrapped exactly as r is in the first branch. The two branches differ only
                ' in the argument handed to Select.
                Dim r1 As Object = c1.Select(p11)
                accessor.result = ObjectType.Result(r1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_chartobject_select, for ExcelChartObjectsType, with the same optional
    ''' Replace argument.
    ''' </summary>
    Public Class action_chartobjects_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The collection variant uses the name "chartobjects" and has its own subject id. The
            ' result id stays ObjectType.Id.
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A single ExcelChartObjectType result does not satisfy this test, because the ids are
            ' compared for equality and the two ids are distinct types.
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim c As Object = accessor.prev.result.Obj
                ' Example: with no script arguments, Select() runs on the whole collection, and
                ' its return is wrapped by ObjectType.Result.
                Dim r As Object = c.Select()
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim c1 As Object = accessor.prev.result.Obj
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With one argument, the parsed value becomes Select's only argument. The wrapped
                ' return replaces the collection as the result.
                Dim r1 As Object = c1.Select(p11)
                accessor.result = ObjectType.Result(r1)
                accessor.resolved = True
            End If
            ' If the script supplied neither zero nor one argument, control reaches this line
            ' without having called Select.
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_chart_select, for ExcelChartsType. The subject is passed on as the
    ''' result, and Select's return value is discarded.
    ''' </summary>
    Public Class action_charts_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The charts collection pairs its subject id with EmptyType.Id, like the single chart
            ' action, and likewise keeps its subject as the result.
            MyBase.New("charts", attributes, ExcelChartsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches the collection id only. A single chart result falls to
            ' action_chart_select.
            If accessor.prev.result.TypeId = ExcelChartsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim c As Object = accessor.prev.result.Obj
                ' The zero-argument call's return value is discarded, matching the one-argument
                ' branch below.
                c.Select()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim c1 As Object = accessor.prev.result.Obj
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The parsed Replace value is forwarded. Select's return value is again not kept.
                c1.Select(p11)
                ' After this, the next step sees ExcelChartsType.Id as this result's TypeId, so a
                ' second select on the same collection would match this action again.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelChartTitleType.
    ''' </summary>
    Public Class action_charttitle_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The chart title action has no parameter and an ObjectType result, like the axis and
            ' axis title actions.
            MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Chart titles and axis titles are separate types here, each matched by its own
            ' action.
            If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' Select is called with no arguments. A chart title select therefore cannot take a
            ' Replace value through this action.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelDataLabelType.
    ''' </summary>
    Public Class action_datalabel_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The single data label action is a separate class from the data labels collection,
            ' with a different name and subject id.
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This returns True only when the previous step yielded exactly ExcelDataLabelType.Id.
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' The single Select call is the only interaction with Excel. Nothing else on the label
            ' is read or changed.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelDataLabelsType.
    ''' </summary>
    Public Class action_datalabels_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The collection variant shares its body with the single data label action. Only the
            ' name and subject id differ.
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is a collection-level test. A data labels result does not reach
            ' action_datalabel_select, and the reverse holds too.
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' The return of the collection's Select becomes the new result, wrapped as ObjectType.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Takes no parameters. Select's return value is discarded and the result becomes
    ''' EmptyType.Result(). The chain continues from an empty value rather than from the data table
    ''' or from anything Excel returned.
    ''' </summary>
    Public Class action_datatable_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The last argument, EmptyType.Id, matches the EmptyType.Result() that Execute stores.
            MyBase.New("datatable", attributes, ExcelDataTableType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This has the same shape as every other CanHandle here. When the type matches, the
            ' method returns True without examining the accessor's parameters.
            If accessor.prev.result.TypeId = ExcelDataTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' Select runs only for its effect on Excel's selection. Its return value is not
            ' stored.
            c.Select()
            ' EmptyType.Result() takes no argument, so neither the data table nor anything from
            ' Select is carried into the new result.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelDisplayUnitLabelType.
    ''' </summary>
    Public Class action_displayunitlabel_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The display unit label action has no parameter and an ObjectType result.
            MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches only ExcelDisplayUnitLabelType.Id. The axis that owns the label has its
            ' own action.
            If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' Select is called without arguments whatever the script supplied, because this
            ' Execute has no parameter branches.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelDownBarsType.
    ''' </summary>
    Public Class action_downbars_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Down bars and up bars are separate actions with separate subject ids. Both return
            ' ObjectType results.
            MyBase.New("downbars", attributes, ExcelDownBarsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A down bars result is matched here only. An up bars result reaches
            ' action_upbars_select.
            If accessor.prev.result.TypeId = ExcelDownBarsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' The return value of Select on the down bars object becomes the wrapped result.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelDropLinesType.
    ''' </summary>
    Public Class action_droplines_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The drop lines action has no parameter and an ObjectType result.
            MyBase.New("droplines", attributes, ExcelDropLinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is an exact match on ExcelDropLinesType.Id. High-low lines and series lines are
            ' handled by other actions.
            If accessor.prev.result.TypeId = ExcelDropLinesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' There is no argument and no branch: one Select call, then the wrap.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelErrorBarsType.
    ''' </summary>
    Public Class action_errorbars_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The error bars action has no parameter and an ObjectType result.
            MyBase.New("errorbars", attributes, ExcelErrorBarsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' CanHandle receives the resolver, scope and context but reads only the accessor's
            ' previous result.
            If accessor.prev.result.TypeId = ExcelErrorBarsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' If the object held in Obj lacks a Select member, late binding raises an error at
            ' this call, before result or resolved change.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelFloorType.
    ''' </summary>
    Public Class action_floor_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The floor action has no parameter. Like the walls action, it wraps Select's return.
            MyBase.New("floor", attributes, ExcelFloorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches ExcelFloorType.Id exactly. Walls are handled separately by
            ' action_walls_select.
            If accessor.prev.result.TypeId = ExcelFloorType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' A one-statement selection. Nothing on the floor object other than Select is
            ' accessed.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelGridlinesType.
    ''' </summary>
    Public Class action_gridlines_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The gridlines action has no parameter and an ObjectType result.
            MyBase.New("gridlines", attributes, ExcelGridlinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches only ExcelGridlinesType.Id, the id listed in SubjectTypeIds just before
            ' ExcelHiLoLinesType.Id.
            If accessor.prev.result.TypeId = ExcelGridlinesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' The return of Gridlines.Select is wrapped and replaces the gridlines as the chain's
            ' current value.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelHiLoLinesType.
    ''' </summary>
    Public Class action_hilolines_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The high-low lines action has no parameter and an ObjectType result.
            MyBase.New("hilolines", attributes, ExcelHiLoLinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This returns True for ExcelHiLoLinesType.Id and False for every other id.
            If accessor.prev.result.TypeId = ExcelHiLoLinesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' Select is called without arguments, and its return becomes the wrapped result.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_datatable_select, for ExcelLeaderLinesType. Select's return value is
    ''' discarded and the result is EmptyType.Result().
    ''' </summary>
    Public Class action_leaderlines_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' EmptyType.Id as the last argument matches the EmptyType.Result() produced in
            ' Execute.
            MyBase.New("leaderlines", attributes, ExcelLeaderLinesType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Leader lines are matched here only. Their result, unlike most chart elements in this
            ' file, is empty.
            If accessor.prev.result.TypeId = ExcelLeaderLinesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' The return value is ignored. Only the selection change in Excel remains after this
            ' call.
            c.Select()
            ' Example: whatever object the leader lines held, the accessor's result afterwards is
            ' a fresh empty result, not ObjectType.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelLegendType.
    ''' </summary>
    Public Class action_legend_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The legend action has no parameter. The legend entry action that follows is a
            ' separate class.
            MyBase.New("legend", attributes, ExcelLegendType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A legend entry result does not match here, because its id is
            ' ExcelLegendEntryType.Id.
            If accessor.prev.result.TypeId = ExcelLegendType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' The return of Legend.Select becomes the new result, wrapped as ObjectType.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelLegendEntryType.
    ''' </summary>
    Public Class action_legendentry_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The legend entry action has no parameter and an ObjectType result.
            MyBase.New("legendentry", attributes, ExcelLegendEntryType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches only a single legend entry, never the whole legend.
            If accessor.prev.result.TypeId = ExcelLegendEntryType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' Select runs with no arguments. The entry's return value replaces the subject.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_chartobject_select, for ExcelOLEObjectType. The optional Replace
    ''' argument is passed to Excel, and the return value replaces the subject.
    ''' </summary>
    Public Class action_oleobject_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' p22 is attached to this action in InitializeMetadata. Its Execute reads it through
            ' param1 in the second branch.
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches a single OLE object. The collection type is matched by
            ' action_oleobjects_select.
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim c As Object = accessor.prev.result.Obj
                ' The zero-argument branch: Select's return is kept in r and wrapped.
                Dim r As Object = c.Select()
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim c1 As Object = accessor.prev.result.Obj
                ' Example: one script argument parsed by ScriptUtils.ParseAccessorParam becomes
                ' p11 and reaches Excel as Select(p11).
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim r1 As Object = c1.Select(p11)
                accessor.result = ObjectType.Result(r1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_chartobject_select, for ExcelOLEObjectsType.
    ''' </summary>
    Public Class action_oleobjects_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The OLE objects collection has the same structure as the single OLE object, with its
            ' own subject id.
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches the collection id only. A single OLE object result is not accepted
            ' here.
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim c As Object = accessor.prev.result.Obj
                ' With no arguments, the collection's Select return is wrapped as the new result.
                Dim r As Object = c.Select()
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim c1 As Object = accessor.prev.result.Obj
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With one argument, the parsed value is passed and the return is wrapped,
                ' mirroring the zero-argument branch.
                Dim r1 As Object = c1.Select(p11)
                accessor.result = ObjectType.Result(r1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelPlotAreaType.
    ''' </summary>
    Public Class action_plotarea_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The plot area action has no parameter and an ObjectType result.
            MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches ExcelPlotAreaType.Id. A chart area result is handled by
            ' action_chartarea_select.
            If accessor.prev.result.TypeId = ExcelPlotAreaType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' There is no parameter branch, so any script arguments are ignored and Select is
            ' called bare.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelPointType.
    ''' </summary>
    Public Class action_point_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The point action has no parameter and an ObjectType result.
            MyBase.New("point", attributes, ExcelPointType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches a single chart point. Its series has its own action and id.
            If accessor.prev.result.TypeId = ExcelPointType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' The return of Point.Select is wrapped as ObjectType and becomes the result.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelRangeType. No Replace argument is registered, and
    ''' Execute never reads parameters.
    ''' </summary>
    Public Class action_range_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Range has no Replace parameter, so the subject and result ids are the only type
            ' information given to the base constructor.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches only ExcelRangeType.Id, the id placed between ExcelPointType.Id and
            ' ExcelSeriesType.Id in SubjectTypeIds.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' Excel's Range.Select fails when the range is not on the active sheet. That failure
            ' surfaces from this call as an exception, and the accessor is left unresolved.
            Dim r As Object = c.Select()
            ' The value returned by Range.Select is what continues down the chain. The range
            ' itself is not kept as the result.
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelSeriesType.
    ''' </summary>
    Public Class action_series_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The series action has no parameter and an ObjectType result.
            MyBase.New("series", attributes, ExcelSeriesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches ExcelSeriesType.Id only. Series lines are a separate type with their
            ' own action.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' Select is called with no arguments, and its return becomes the wrapped result.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelSeriesLinesType.
    ''' </summary>
    Public Class action_serieslines_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The series lines action has no parameter and an ObjectType result.
            MyBase.New("serieslines", attributes, ExcelSeriesLinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This returns True only for ExcelSeriesLinesType.Id.
            If accessor.prev.result.TypeId = ExcelSeriesLinesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' The return of SeriesLines.Select is wrapped. No other member of the object is used.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Selects a shape and takes an optional Replace argument. In Excel, Replace False adds the
    ''' shape to the current selection. The shape subject itself is passed on as the result.
    ''' </summary>
    Public Class action_shape_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' EmptyType.Id is the last argument, as for the other actions whose Execute keeps the
            ' incoming subject.
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches a single shape. A shape range is matched by action_shaperange_select.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim c As Object = accessor.prev.result.Obj
                ' The zero-argument call's return value is dropped.
                c.Select()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim c1 As Object = accessor.prev.result.Obj
                ' The parsed value is forwarded as Select's single argument, with no conversion in
                ' this method.
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                c1.Select(p11)
                ' Trace: the previous result had TypeId ExcelShapeType.Id, so this accessor's
                ' result now has that same TypeId.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_shape_select, for ExcelShapeRangeType. The subject is passed on, and
    ''' Select's return value is discarded.
    ''' </summary>
    Public Class action_shaperange_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The shape range action has the same constructor pattern as the single shape, with
            ' its own name and subject id.
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches ExcelShapeRangeType.Id only. A single shape result does not qualify.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim c As Object = accessor.prev.result.Obj
                ' Select runs for its effect on the Excel selection. The subject is kept as the
                ' result on the next line.
                c.Select()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim c1 As Object = accessor.prev.result.Obj
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' One argument: the parsed value is passed on, and the return is discarded as in
                ' the first branch.
                c1.Select(p11)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Selects a Sheets collection and takes an optional Replace argument. In Excel, passing False
    ''' extends the current sheet selection instead of replacing it: with Sheet1 active,
    ''' Sheets("Sheet2").Select False leaves both sheets selected. The subject is passed on as the
    ''' result in both branches.
    ''' </summary>
    Public Class action_sheets_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The sheets action takes EmptyType.Id as the last argument and keeps its subject,
            ' like the worksheet actions.
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches the Sheets collection id. Worksheet and worksheets results go to their
            ' own actions.
            If accessor.prev.result.TypeId = ExcelSheetsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim c As Object = accessor.prev.result.Obj
                ' The zero-argument Select on the collection, with its return value ignored.
                c.Select()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim c1 As Object = accessor.prev.result.Obj
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The parsed value is handed to Select unchanged. Its effect on the grouping of
                ' sheets is decided by Excel.
                c1.Select(p11)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelTickLabelsType.
    ''' </summary>
    Public Class action_ticklabels_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The tick labels action has no parameter and an ObjectType result.
            MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches ExcelTickLabelsType.Id exactly. The axis owning the labels has a
            ' different id.
            If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' Select is called with no arguments, and its return value is wrapped as ObjectType.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelTrendlineType.
    ''' </summary>
    Public Class action_trendline_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The trendline action has no parameter and an ObjectType result.
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This returns True only when the previous result is a trendline.
            If accessor.prev.result.TypeId = ExcelTrendlineType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' The return of Trendline.Select becomes the chain's new value.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelUpBarsType.
    ''' </summary>
    Public Class action_upbars_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Up bars mirror the down bars action: no parameter and an ObjectType result.
            MyBase.New("upbars", attributes, ExcelUpBarsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches ExcelUpBarsType.Id. Down bars are matched by action_downbars_select.
            If accessor.prev.result.TypeId = ExcelUpBarsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' Select is called bare and its return is wrapped, the same steps as in the down bars
            ' action.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_axis_select, for ExcelWallsType.
    ''' </summary>
    Public Class action_walls_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The walls action has no parameter and an ObjectType result.
            MyBase.New("walls", attributes, ExcelWallsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches ExcelWallsType.Id. The floor has its own action.
            If accessor.prev.result.TypeId = ExcelWallsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim c As Object = accessor.prev.result.Obj
            ' The return of Walls.Select becomes the wrapped result.
            Dim r As Object = c.Select()
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Selects a worksheet and takes an optional Replace argument. In Excel, Replace False adds
    ''' this sheet to the group of selected sheets. The worksheet subject is passed on as the result
    ''' in both branches.
    ''' </summary>
    Public Class action_worksheet_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The worksheet action pairs ExcelWorksheetType.Id with EmptyType.Id and keeps the
            ' worksheet as the result.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches a single worksheet. The Sheets and Worksheets collections each have
            ' their own action.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim c As Object = accessor.prev.result.Obj
                ' The zero-argument path. The return value of Worksheet.Select is not kept.
                c.Select()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim c1 As Object = accessor.prev.result.Obj
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The parsed Replace value goes to Excel as is. Whether it extends the selection
                ' is up to Excel, not this code.
                c1.Select(p11)
                ' Trace: after either branch, the result's TypeId is still ExcelWorksheetType.Id,
                ' so a further worksheet operation in the script sees the same worksheet.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Same shape as action_worksheet_select, for ExcelWorksheetsType.
    ''' </summary>
    Public Class action_worksheets_select
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The last action class uses the collection name "worksheets" and EmptyType.Id as its
            ' result id.
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches the Worksheets collection only. A single worksheet result is handled by
            ' action_worksheet_select.
            If accessor.prev.result.TypeId = ExcelWorksheetsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim c As Object = accessor.prev.result.Obj
                ' Select on the collection, with its return value discarded.
                c.Select()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim c1 As Object = accessor.prev.result.Obj
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The parsed argument is passed to Select. The subject is kept as the result on
                ' the next line, as in the zero-argument branch.
                c1.Select(p11)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' This returns the subject when a branch ran. Otherwise it returns whatever
            ' accessor.result held before this call.
            Return accessor.result
        End Function
        
    End Class

End Class
