' Lets a script step from many kinds of Excel object (borders, calculated fields and items,
' calculated members, callout and cell formats, characters, charts and their parts, color formats,
' scales, stops and comments) to that object's Application. Each nested action has two parts:
' CanHandle compares the TypeId of accessor.prev.result with one Excel type id, and Execute reads
' the wrapped object from accessor.prev.result.Obj, fetches its Application member by late
' binding, wraps it as a typed result, stores it on accessor.result and marks the accessor
' resolved. Each constructor registers its action under a name with a source type id and a result
' type id, which must equal the ones CanHandle tests and Execute produces. Execute repeats no type
' check, so it should only run on accessors for which CanHandle returned True. Two actions, for
' callout formats and color formats, wrap the Application as ObjectType instead of
' ExcelApplicationType.
Imports System
Imports System.ComponentModel.Composition

Imports UIACore.cyrevan.script.language

Imports cyrevan.script.common
Imports cyrevan.script.excel.types

Imports UIAOffice.cyrevan.script.excel.types
Imports UIAOffice.cyrevan.script.excel.resolvers

Partial Public Class ApplicationResolver
    Inherits AbstractExcelResolver

#Region "Actions"


    Partial Public Class action_borders_application
        Inherits ElementResolverAction

        ''' <summary>
        ''' Accepts the step only when the previous accessor's result is tagged with
        ''' ExcelBordersType.Id; any other tag, even another Excel type, gives False. It reads
        ''' accessor.prev.result without a Nothing check, so a previous accessor with a result must
        ''' already exist.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelBordersType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Trace: a previous result tagged ExcelBordersType.Id whose Obj is a Borders object ends
        ''' here with accessor.result tagged ExcelApplicationType.Id, holding that object's
        ''' Application.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' obj is declared As Object, so the Application member is looked up at run time by
            ' late binding. An object that lacks the member makes this line throw rather than
            ' return Nothing.
            Dim app As Object = obj.Application
            ' The wrapped value goes on accessor.result, the same field this code reads from the
            ' previous accessor. resolved is set only after the result is in place, and the method
            ' returns the very value it stored.
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Carries a calculated-fields result to its Application. CanHandle and the base constructor
    ''' both use ExcelCalculatedFieldsType.Id, so a change to one needs the same change in the
    ''' other.
    ''' </summary>
    Public Class action_calculatedfields_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelCalculatedFieldsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' The previous result's Obj is used as-is. No conversion or null check comes first, so
            ' a Nothing Obj fails at this member access.
            Dim app As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers the action under the name calculatedfields. The input id is the one CanHandle
        ''' tests, and the output id is the one whose wrapper Execute uses.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("calculatedfields", attributes, ExcelCalculatedFieldsType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Carries a calculated-items result to its Application. This type is separate from calculated
    ''' fields and passes through its own CanHandle test.
    ''' </summary>
    Public Class action_calculateditems_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            ' Only ExcelCalculatedItemsType.Id passes. A calculated-fields result fails here and
            ' is matched by the action above instead.
            If (accessor.prev.result.TypeId = ExcelCalculatedItemsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            ' ExcelApplicationType.Result builds the typed wrapper whose TypeId a later step's
            ' CanHandle can compare, just as this action compares the previous one.
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Names the action calculateditems and pairs ExcelCalculatedItemsType.Id as input with
        ''' ExcelApplicationType.Id as output.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("calculateditems", attributes, ExcelCalculatedItemsType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Handles a single calculated member. The singular and plural forms carry different type ids,
    ''' so each needs its own action; this one takes ExcelCalculatedMemberType.Id.
    ''' </summary>
    Public Class action_calculatedmember_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelCalculatedMemberType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' Example: a result tagged ExcelCalculatedMemberType.Id goes in, and its Application
            ' comes out tagged ExcelApplicationType.Id.
            Dim app As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers the singular name calculatedmember. The plural name belongs to the next
        ''' action.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("calculatedmember", attributes, ExcelCalculatedMemberType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Plural counterpart of the action above. It matches ExcelCalculatedMembersType.Id only, so a
    ''' single member's result does not reach it.
    ''' </summary>
    Public Class action_calculatedmembers_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelCalculatedMembersType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Name, input id and output id here must agree with CanHandle and with the wrapper chosen
        ''' in Execute.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("calculatedmembers", attributes, ExcelCalculatedMembersType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Carries a callout-format result to its Application. Unlike most actions in this file, it
    ''' hands the value on as a plain ObjectType result.
    ''' </summary>
    Public Class action_calloutformat_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelCalloutFormatType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            ' Uses ObjectType rather than ExcelApplicationType, so the new result carries
            ' ObjectType.Id. That matches the output id given to the base constructor, and the two
            ' must stay matched if either is changed.
            accessor.result = ObjectType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            ' Declares ObjectType.Id as the output type, in step with the wrapper Execute applies.
            MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, ObjectType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Carries a cell-format result to its Application, wrapped as ExcelApplicationType.
    ''' </summary>
    Public Class action_cellformat_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelCellFormatType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            ' The Application value is not checked before wrapping. Whatever the late-bound call
            ' returns, including Nothing, is stored as the result.
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under cellformat with ExcelCellFormatType.Id as input.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Carries a characters result to its Application. The test is on the previous result's TypeId,
    ''' not on the runtime class of Obj.
    ''' </summary>
    Public Class action_characters_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelCharactersType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound access again. The Application member exists only as far as the runtime
            ' object supplies it.
            Dim app As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under characters with ExcelCharactersType.Id in and ExcelApplicationType.Id
        ''' out.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("characters", attributes, ExcelCharactersType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Handles a single chart. A result tagged ExcelChartType.Id reaches here, while one tagged
    ''' ExcelChartsType.Id is matched by action_charts_application further down.
    ''' </summary>
    Public Class action_chart_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            ' The Application found through the chart is wrapped the same way as in the other
            ' chart-related actions, so later steps see one result type.
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under chart; the input id is the singular chart type.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Carries a chart-area result to its Application. It is distinct from the chart action because
    ''' the chart area has its own type id.
    ''' </summary>
    Public Class action_chartarea_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartAreaType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under chartarea with ExcelChartAreaType.Id as input.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Carries a chart-format result to its Application, wrapped as ExcelApplicationType. This
    ''' differs from callout and color formats, which use ObjectType.
    ''' </summary>
    Public Class action_chartformat_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartFormatType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            ' Stored result and returned value are the same object, so the caller and any later
            ' reader of accessor.result see one instance.
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartformat", attributes, ExcelChartFormatType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Handles one chart group. The collection of groups has its own type id and its own action
    ''' below.
    ''' </summary>
    Public Class action_chartgroup_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            ' Only ExcelChartGroupType.Id passes; ExcelChartGroupsType.Id is rejected here.
            If (accessor.prev.result.TypeId = ExcelChartGroupType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under chartgroup with the singular type id.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Handles the chart-groups collection and matches ExcelChartGroupsType.Id only.
    ''' </summary>
    Public Class action_chartgroups_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartGroupsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(app)
            ' Setting resolved marks that this accessor now holds a result. It is assigned after
            ' the result so both are set when the method returns normally.
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under chartgroups with the plural type id.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartgroups", attributes, ExcelChartGroupsType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Handles one chart object. The plural chart-objects collection is matched by the next action.
    ''' </summary>
    Public Class action_chartobject_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartObjectType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' If reading Application throws, the exception leaves the method before
            ' accessor.result or resolved change, so the accessor keeps its earlier state.
            Dim app As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under chartobject with ExcelChartObjectType.Id as input.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Handles the chart-objects collection and matches ExcelChartObjectsType.Id only.
    ''' </summary>
    Public Class action_chartobjects_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartObjectsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under chartobjects; input and output ids mirror the checks in CanHandle and
        ''' Execute.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Handles the charts collection. A single chart is tagged ExcelChartType.Id and goes to
    ''' action_chart_application instead.
    ''' </summary>
    Public Class action_charts_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            ' The collection's Application is wrapped as ExcelApplicationType, just as for a
            ' single chart.
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under charts with the plural ExcelChartsType.Id.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("charts", attributes, ExcelChartsType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Carries a chart-title result to its Application, wrapped as ExcelApplicationType.
    ''' </summary>
    Public Class action_charttitle_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartTitleType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under charttitle with ExcelChartTitleType.Id as input.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Carries a chart-view result to its Application, wrapped as ExcelApplicationType.
    ''' </summary>
    Public Class action_chartview_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartViewType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' obj and app are both typed As Object, so everything from here to the wrapper is
            ' checked only at run time.
            Dim app As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under chartview with ExcelChartViewType.Id as input.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartview", attributes, ExcelChartViewType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Carries a color-format result to its Application. Like the callout-format action, it emits
    ''' an ObjectType result instead of an Excel application result.
    ''' </summary>
    Public Class action_colorformat_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelColorFormatType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            ' The ObjectType wrapper means the next step sees ObjectType.Id, not
            ' ExcelApplicationType.Id. It must agree with the output id passed to the constructor.
            accessor.result = ObjectType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            ' Declares ObjectType.Id as output, the same choice the callout-format action makes.
            MyBase.New("colorformat", attributes, ExcelColorFormatType.Id, ObjectType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Carries a color-scale result to its Application. Color stops, singular and plural, have
    ''' their own actions below.
    ''' </summary>
    Public Class action_colorscale_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelColorScaleType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            ' Wrapped as ExcelApplicationType, unlike the color-format action just above.
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under colorscale with ExcelColorScaleType.Id as input.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Handles one color stop and matches ExcelColorStopType.Id only; the stops collection is
    ''' handled next.
    ''' </summary>
    Public Class action_colorstop_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelColorStopType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under colorstop with the singular type id.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("colorstop", attributes, ExcelColorStopType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    ''' <summary>
    ''' Handles the color-stops collection and matches ExcelColorStopsType.Id only.
    ''' </summary>
    Public Class action_colorstops_application
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                     context As ElementContext,
                                     accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelColorStopsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                       context As ElementContext,
                                       accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim app As Object = obj.Application
            ' As with every collection action here, the collection object itself supplies
            ' Application; no item is read from it.
            accessor.result = ExcelApplicationType.Result(app)
            accessor.resolved = True
            Return accessor.result
        End Function

        ''' <summary>
        ''' Registers under colorstops with the plural type id.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("colorstops", attributes, ExcelColorStopsType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

    Partial Public Class action_comment_application
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers under the name comment, mapping results tagged ExcelCommentType.Id to
        ''' ExcelApplicationType.Id in the same way as the other actions.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("comment", attributes, ExcelCommentType.Id, ExcelApplicationType.Id)
        End Sub
    End Class


#End Region


End Class
