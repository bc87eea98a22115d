Imports System.ComponentModel.Composition
Imports UIAOffice.excel
Imports cyrevan.com.uia.script.logger
Imports cyrevan.script.common

''' <summary>
''' MEF finds this class through the IElementResolver export and creates it itself, so it needs a
''' public parameterless constructor; the implicit default constructor provides one.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class FormatResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action per chart element type, and each one takes that element to its chart
    ''' format object. All of them use ResolverActionAttributes.None, and the single local is only
    ''' reused as a holder between additions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The holder is typed as the base class ElementResolverAction, so each nested action below
        ' can be assigned to it; _actions is not declared in this class and is inherited from
        ' AbstractExcelResolver or a type above it.
        Dim action As ElementResolverAction

        ' Each call appends fresh instances, and nothing here clears _actions first, so every call
        ' adds 26 more entries. The additions follow the alphabetical order of the name strings,
        ' which is also the order SubjectTypeIds uses, so the two lists can be compared line by
        ' line.
        action = New action_axis_format(ResolverActionAttributes.None)
        _actions.Add(action)
        ' The axis title action matches a different type id from the axis action, so an axis title
        ' result goes here and not to action_axis_format, as long as those two Id properties
        ' return different values.
        action = New action_axistitle_format(ResolverActionAttributes.None)
        _actions.Add(action)
        ' Chart area and plot area are separate element types with separate actions; plot area is
        ' registered further down.
        action = New action_chartarea_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_charttitle_format(ResolverActionAttributes.None)
        _actions.Add(action)
        ' Single data label and data labels collection are registered as two actions; each one
        ' tests only its own id.
        action = New action_datalabel_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_datalabels_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_datatable_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_displayunitlabel_format(ResolverActionAttributes.None)
        _actions.Add(action)
        ' Down bars and up bars are split in the same way; the up bars action is added near the
        ' end of this list.
        action = New action_downbars_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_droplines_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_errorbars_format(ResolverActionAttributes.None)
        _actions.Add(action)
        ' Floor and walls each get their own action, and walls is the last one added.
        action = New action_floor_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_gridlines_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_hilolines_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_leaderlines_format(ResolverActionAttributes.None)
        _actions.Add(action)
        ' The three legend actions are added one after another: legend, legend entry and legend
        ' key.
        action = New action_legend_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_legendentry_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_legendkey_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_plotarea_format(ResolverActionAttributes.None)
        _actions.Add(action)
        ' Point and series are separate subjects. A point result never reaches the series action,
        ' and a series result never reaches the point action, unless their ids are equal.
        action = New action_point_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_series_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_serieslines_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_ticklabels_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_trendline_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_upbars_format(ResolverActionAttributes.None)
        _actions.Add(action)
        action = New action_walls_format(ResolverActionAttributes.None)
        ' Adding a new element type takes a nested class below, an addition here and its id in
        ' SubjectTypeIds; with fewer than all three, the lists no longer agree.
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Every nested action has the same shape: CanHandle tests the previous result's type id, and
    ''' Execute reads that element's Format. Only the name string and the element type id differ
    ''' from one action to the next.
    ''' </summary>
    Public Class action_axis_format
        Inherits ElementResolverAction
        ''' <summary>
        ''' The attributes value is passed through unchanged. The first argument, "axis", repeats
        ''' the part of the class name between action_ and _format, and every sibling follows that
        ''' pattern.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            ' The third argument is the same type id that CanHandle checks, and the fourth is the
            ' type id of what Execute stores. Keep them equal to the ids used in those two methods
            ' when editing either.
            MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelChartFormatType.Id)
        End Sub

        ''' <summary>
        ''' Only accessor.prev.result.TypeId decides the answer. The resolver, scope and context
        ''' passed by the caller do not change the outcome.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The match is on exact type id equality, so this action takes an element only if the
            ' previous step tagged its result with ExcelAxisType.Id. A related element type with a
            ' different id is not accepted.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then Return True
            ' Reached for any other type id. If accessor.prev or prev.result is Nothing, the
            ' member access in the test above throws NullReferenceException before this line, so
            ' False never stands for missing input.
            Return False
        End Function

        ''' <summary>
        ''' Example: a previous result with TypeId ExcelAxisType.Id and an axis object as Obj leaves
        ''' accessor.result holding that axis's Format, wrapped by ExcelChartFormatType.Result, with
        ''' accessor.resolved True.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Execute relies on CanHandle having passed for the same accessor, so prev.result.Obj
            ' is taken to be the element whose type id was checked. Both accessor.prev and its
            ' result must be set before either method runs.
            Dim obj As Object = accessor.prev.result.Obj
            ' Format is called late bound on an Object, so this file needs Option Strict Off. An
            ' element object without a Format member therefore fails only at run time, inside
            ' Execute, and never at compile time.
            Dim format As Object = obj.Format()
            ' The raw format object is wrapped by ExcelChartFormatType.Result rather than stored
            ' as is. Later steps read a result through its TypeId and Obj, as CanHandle and
            ' Execute do here with prev.result.
            accessor.result = ExcelChartFormatType.Result(format)
            ' resolved is set only after result has been assigned, so if Format or the wrapping
            ' throws, this action leaves both fields as they were.
            accessor.resolved = True
            ' Returns the same value it stored on accessor.result, so a caller can take either
            ' one.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Keyed on ExcelAxisTitleType.Id. The comments on action_axis_format's CanHandle and Execute
    ''' apply here unchanged, with this id in place of the axis id.
    ''' </summary>
    Public Class action_axistitle_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A result tagged ExcelAxisType.Id fails this test. Reaching a title's format
            ' therefore needs a previous step whose result is the title itself.
            If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Format is looked up by name on the title object at run time, so once CanHandle has
            ' passed, this line only needs obj to have a Format member.
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles ExcelChartAreaType.Id. Plot area results go to action_plotarea_format instead,
    ''' because each action compares against its own id only.
    ''' </summary>
    Public Class action_chartarea_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Trace: a previous TypeId equal to ExcelPlotAreaType.Id gives False here and True in
            ' action_plotarea_format, provided the two ids differ.
            If accessor.prev.result.TypeId = ExcelChartAreaType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            ' resolved becomes True even when the wrapped format is Nothing, because nothing
            ' between Format and this line checks the value; only an exception leaves it unset.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles the chart title, tagged ExcelChartTitleType.Id. Axis titles carry
    ''' ExcelAxisTitleType.Id and go to action_axistitle_format.
    ''' </summary>
    Public Class action_charttitle_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Inside this method the local named format shadows the Visual Basic Format function.
            ' The call on obj is member access, and that name does not affect it.
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' A separate action from action_datalabels_format: it matches only ExcelDataLabelType.Id, the
    ''' single-label type, and not the collection type.
    ''' </summary>
    Public Class action_datalabel_format
        Inherits ElementResolverAction
        ''' <summary>
        ''' The name "datalabel" has no s. The collection action uses "datalabels", so the two
        ''' differ by one character and are easy to mix up when editing.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Example: a result tagged ExcelDataLabelsType.Id returns False here and True in the
            ' next action, even though both Execute methods call Format the same way.
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The object returned by Format is kept whatever its run-time type. Only
            ' ExcelChartFormatType.Result sees it before it is stored.
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Matches only the collection type ExcelDataLabelsType.Id. A single label is handled by
    ''' action_datalabel_format.
    ''' </summary>
    Public Class action_datalabels_format
        Inherits ElementResolverAction
        ''' <summary>
        ''' The plural name goes with ExcelDataLabelsType.Id. Pairing "datalabels" with
        ''' ExcelDataLabelType.Id would make this action a second match for single labels.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The test compares whole values, with no trimming or splitting, so a TypeId holding a
            ' comma-joined list like SubjectTypeIds would match no single id.
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Format is read from the collection object as a whole. No loop runs over the labels
            ' it contains.
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles ExcelDataTableType.Id results; apart from the name and the id, it matches
    ''' action_axis_format line for line.
    ''' </summary>
    Public Class action_datatable_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datatable", attributes, ExcelDataTableType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Trace: a previous TypeId of ExcelDataTableType.Id returns True. Any of the other 25
            ' subject ids returns False here, provided the ids differ.
            If accessor.prev.result.TypeId = ExcelDataTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            ' The input comes from accessor.prev, not from accessor.result, so overwriting
            ' accessor.result here does not lose the Obj that was just read.
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_displayunitlabel_format
        Inherits ElementResolverAction
        ''' <summary>
        ''' "displayunitlabel" is one word with no separators, like every other name string in this
        ''' class.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only results tagged ExcelDisplayUnitLabelType.Id pass. Tick label and axis title
            ' results fail this test and are matched by their own actions.
            If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' If obj lacks a Format member, the late-bound call raises MissingMemberException at
            ' run time. CanHandle looks only at the type id, so it gives no protection against
            ' that.
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Down bars and up bars have separate type ids, so each needs its own action.
    ''' </summary>
    Public Class action_downbars_format
        Inherits ElementResolverAction
        ''' <summary>
        ''' The name "downbars" goes with ExcelDownBarsType.Id. Putting ExcelUpBarsType.Id here
        ''' would leave down bars without a handler and give up bars two.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("downbars", attributes, ExcelDownBarsType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Trace: a previous TypeId of ExcelUpBarsType.Id returns False here and True in
            ' action_upbars_format, as long as the two Id properties return different values.
            If accessor.prev.result.TypeId = ExcelDownBarsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles ExcelDropLinesType.Id. The other line actions, hilolines, leaderlines and
    ''' serieslines, each test their own id, and that id is the only thing that tells line results
    ''' apart.
    ''' </summary>
    Public Class action_droplines_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("droplines", attributes, ExcelDropLinesType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDropLinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The empty parentheses are part of the late-bound call; the run-time binder resolves
            ' Format by name on whatever obj is, whether it is exposed as a property or as a
            ' method.
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_errorbars_format
        Inherits ElementResolverAction
        ''' <summary>
        ''' InitializeMetadata always passes ResolverActionAttributes.None, but this constructor
        ''' accepts any value and passes it on, so another caller could create this action with
        ''' other attributes.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("errorbars", attributes, ExcelErrorBarsType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Example: a previous TypeId of ExcelTrendlineType.Id returns False here; trend lines
            ' are matched by action_trendline_format.
            If accessor.prev.result.TypeId = ExcelErrorBarsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles ExcelFloorType.Id. Floor and walls are separate element types, so a walls result is
    ''' not served by this action.
    ''' </summary>
    Public Class action_floor_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("floor", attributes, ExcelFloorType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFloorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Only Obj is used from the previous result. Its TypeId was already read in CanHandle
            ' and is not read again here.
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' ExcelGridlinesType has a lower-case l in lines, unlike ExcelHiLoLinesType and
    ''' ExcelDropLinesType; the name string is all lower case either way.
    ''' </summary>
    Public Class action_gridlines_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("gridlines", attributes, ExcelGridlinesType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Trace: an axis result returns False here and True only in action_axis_format, so the
            ' gridlines must be the previous step's own result.
            If accessor.prev.result.TypeId = ExcelGridlinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_hilolines_format
        Inherits ElementResolverAction
        ''' <summary>
        ''' The mixed case of ExcelHiLoLinesType does not carry into the name string "hilolines",
        ''' which is all lower case like the others.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("hilolines", attributes, ExcelHiLoLinesType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Example: a previous TypeId of ExcelDropLinesType.Id fails here and passes in
            ' action_droplines_format.
            If accessor.prev.result.TypeId = ExcelHiLoLinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            ' ExcelChartFormatType.Result receives the format object exactly as Format returned
            ' it; no conversion or check runs between these two lines.
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_leaderlines_format
        Inherits ElementResolverAction
        ''' <summary>
        ''' Handles ExcelLeaderLinesType.Id only. Data label results, single or collection, go to
        ''' their own actions above.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("leaderlines", attributes, ExcelLeaderLinesType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLeaderLinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            ' No Try block surrounds these calls, so an exception from Format or from
            ' ExcelChartFormatType.Result goes on to whatever called Execute.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Matches only the legend itself. Its entries and keys have their own type ids and their own
    ''' actions below.
    ''' </summary>
    Public Class action_legend_format
        Inherits ElementResolverAction
        ''' <summary>
        ''' The entry and key actions use "legendentry" and "legendkey". A shared prefix in the
        ''' names does not mean they share matching, since each tests its own id.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("legend", attributes, ExcelLegendType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Trace: a result tagged ExcelLegendEntryType.Id or ExcelLegendKeyType.Id returns
            ' False here; only the legend's own id returns True.
            If accessor.prev.result.TypeId = ExcelLegendType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Matches only ExcelLegendEntryType.Id, which is neither the legend nor its key.
    ''' </summary>
    Public Class action_legendentry_format
        Inherits ElementResolverAction
        ''' <summary>
        ''' Accepts ExcelLegendEntryType.Id and stores ExcelChartFormatType.Id. That stored id is
        ''' the same for all 26 actions, which is why ResultTypeIds lists only one id.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("legendentry", attributes, ExcelLegendEntryType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendEntryType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' obj is the entry object here, and Format is the only member read from it.
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Matches only ExcelLegendKeyType.Id, which is neither the legend nor an entry.
    ''' </summary>
    Public Class action_legendkey_format
        Inherits ElementResolverAction
        ''' <summary>
        ''' The name "legendkey" goes with ExcelLegendKeyType.Id. This is the third of the legend
        ''' actions that InitializeMetadata adds one after another.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Example: a previous TypeId of ExcelLegendKeyType.Id returns True, while
            ' ExcelLegendType.Id and ExcelLegendEntryType.Id return False here.
            If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles ExcelPlotAreaType.Id; results for the whole chart area go to
    ''' action_chartarea_format.
    ''' </summary>
    Public Class action_plotarea_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPlotAreaType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            ' The new result is assigned to accessor.result, the current step's slot, while
            ' accessor.prev keeps the plot area result that was read.
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles single points, tagged ExcelPointType.Id. A whole series is tagged ExcelSeriesType.Id
    ''' and is handled by action_series_format.
    ''' </summary>
    Public Class action_point_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Trace: a series result returns False here, so formatting one point needs a previous
            ' step whose result is that point.
            If accessor.prev.result.TypeId = ExcelPointType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_series_format
        Inherits ElementResolverAction
        ''' <summary>
        ''' "serieslines" in a later action is matched separately by its own id and is never reached
        ''' through this action.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Example: a previous TypeId of ExcelSeriesLinesType.Id or ExcelPointType.Id returns
            ' False here; only ExcelSeriesType.Id returns True.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles ExcelSeriesLinesType.Id, the last of the four line actions in this class.
    ''' </summary>
    Public Class action_serieslines_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("serieslines", attributes, ExcelSeriesLinesType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesLinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The result of Format is held in an Object local, as in every action here, so no
            ' interface or cast ties this code to a particular format type.
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles ExcelTickLabelsType.Id. Axis results go to action_axis_format, so tick labels need a
    ''' previous step that produced them directly.
    ''' </summary>
    Public Class action_ticklabels_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The name string is the singular "trendline", while neighbours such as "errorbars" are
    ''' plural; each follows its own type name.
    ''' </summary>
    Public Class action_trendline_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Trace: a previous TypeId of ExcelTrendlineType.Id returns True; an error bars result
            ' fails here and passes in action_errorbars_format.
            If accessor.prev.result.TypeId = ExcelTrendlineType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counterpart of action_downbars_format, for ExcelUpBarsType.Id only.
    ''' </summary>
    Public Class action_upbars_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The name "upbars" goes with ExcelUpBarsType.Id. Check action_downbars_format when
            ' editing either one, because a swapped id would make both handle the same bars.
            MyBase.New("upbars", attributes, ExcelUpBarsType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelUpBarsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles ExcelWallsType.Id. This is the last action InitializeMetadata adds and the last id
    ''' in SubjectTypeIds.
    ''' </summary>
    Public Class action_walls_format
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("walls", attributes, ExcelWallsType.Id, ExcelChartFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Example: a previous TypeId of ExcelFloorType.Id returns False here and True in
            ' action_floor_format.
            If accessor.prev.result.TypeId = ExcelWallsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim format As Object = obj.Format()
            accessor.result = ExcelChartFormatType.Result(format)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Name, TypeId and ImageKeys are three separate literals that differ in case and prefix, so
    ''' changing one leaves the other two as they are.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Format"
        End Get
    End Property
    ''' <summary>
    ''' Worked example: 26 ids give 25 commas. If ExcelAxisType.Id were "a" and
    ''' ExcelAxisTitleType.Id were "b", the string would begin "a,b,". The string is rebuilt on
    ''' every Get, and its order matches the additions in InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This list must name the same element type ids as the actions registered in
            ' InitializeMetadata, 26 in all, joined by commas with none at the end. Keep the two
            ' in step when an element type is added or removed.
            Return (ExcelAxisType.Id + "," _
                    + ExcelAxisTitleType.Id + "," _
                    + ExcelChartAreaType.Id + "," _
                    + ExcelChartTitleType.Id + "," _
                    + ExcelDataLabelType.Id + "," _
                    + ExcelDataLabelsType.Id + "," _
                    + ExcelDataTableType.Id + "," _
                    + ExcelDisplayUnitLabelType.Id + "," _
                    + ExcelDownBarsType.Id + "," _
                    + ExcelDropLinesType.Id + "," _
                    + ExcelErrorBarsType.Id + "," _
                    + ExcelFloorType.Id + "," _
                    + ExcelGridlinesType.Id + "," _
                    + ExcelHiLoLinesType.Id + "," _
                    + ExcelLeaderLinesType.Id + "," _
                    + ExcelLegendType.Id + "," _
                    + ExcelLegendEntryType.Id + "," _
                    + ExcelLegendKeyType.Id + "," _
                    + ExcelPlotAreaType.Id + "," _
                    + ExcelPointType.Id + "," _
                    + ExcelSeriesType.Id + "," _
                    + ExcelSeriesLinesType.Id + "," _
                    + ExcelTickLabelsType.Id + "," _
                    + ExcelTrendlineType.Id + "," _
                    + ExcelUpBarsType.Id + "," _
                    + ExcelWallsType.Id)
        End Get
    End Property
    ''' <summary>
    ''' Unlike SubjectTypeIds, this is a single id with no separator.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Every action stores an ExcelChartFormatType result, so this single id is the whole
            ' result list.
            Return ExcelChartFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without creating a resolver.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' Changing this literal changes both the shared Id and TypeId, since TypeId reads this
            ' property. Any copy of "excel.format" kept elsewhere would then have to change with
            ' it.
            Return "excel.format"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance type id and the static one cannot differ.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Returns one key, the lower-case "format", which differs from the capitalized Name even
    ''' though the two words are the same.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "format"
        End Get
    End Property
End Class
