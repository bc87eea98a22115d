' Exposes a chart's ChartWizard operation to scripts as a resolver that is exported through MEF
' under the IElementResolver contract. InitializeMetadata registers a single action that declares
' eleven parameters. CanHandle accepts a call only when the preceding element resolved to a chart.
' Execute parses however many arguments the script supplied and forwards them by position to
' ChartWizard on the chart's underlying object. It then passes the same chart result through, so
' the script keeps working on that chart.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

' - chart (object) : Variant - Optional, a Chart object to which this method applies. If you omit this argument, the active Chart object is used
' - gallery (xlGallery) : XlGallery - Optional, the new default type for the chart
' - format (Integer) : Variant optional, specifies the builtin format of the desired chart type
' - plotBy (xlRowCol) : XlRowCol - Optional, indicates how the chart series is derived from the range: per row or per column
' - categoryLabels (Integer) : Variant - Optional, an integer that tells the number of categories the area contains
' - seriesLabels (Integer) : Variant - Optional, specifies the number of series the source area includes
' - hasLegend (Integer) : Variant - Optional, specifies whether or not to display the chart legend
' - title (String) : Variant - Optional, the new chart title
' - categoryTitle (String) : Variant - Optional, the new category X - axis title.
' - ValueTitle (String) : Variant - Optional, the new value Y-axis title
' - extraTitle (String) : Variant - Optional, the new series or Z-axis title, for charts that have a Z-axis
<Export(GetType(IElementResolver))> _
Public Class ChartWizardResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Builds the metadata the script engine sees for this resolver: one action carrying eleven
	''' named parameters, all typed as ObjectType.Id and all created with the same False flag.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim o = New action_chart_chartwizard(ResolverActionAttributes.None)
		' The order in which the parameters are added matches the argument order that Execute uses
		' only in its eleven-argument branch, where the first argument is Source. If you reorder
		' these, keep that branch in step with them.
		Dim p0 As New ElementResolverParameter("Source", ObjectType.Id, False)
		o.Add(p0)
		Dim p1 As New ElementResolverParameter("Gallery", ObjectType.Id, False)
		o.Add(p1)
		Dim p2 As New ElementResolverParameter("Format", ObjectType.Id, False)
		o.Add(p2)
		Dim p3 As New ElementResolverParameter("PlotBy", ObjectType.Id, False)
		o.Add(p3)
		Dim p4 As New ElementResolverParameter("CategoryLabels", ObjectType.Id, False)
		o.Add(p4)
		Dim p5 As New ElementResolverParameter("SeriesLabels", ObjectType.Id, False)
		o.Add(p5)
		Dim p6 As New ElementResolverParameter("HasLegend", ObjectType.Id, False)
		o.Add(p6)
		Dim p7 As New ElementResolverParameter("Title", ObjectType.Id, False)
		o.Add(p7)
		Dim p8 As New ElementResolverParameter("CategoryTitle", ObjectType.Id, False)
		o.Add(p8)
		Dim p9 As New ElementResolverParameter("ValueTitle", ObjectType.Id, False)
		o.Add(p9)
		Dim p10 As New ElementResolverParameter("ExtraTitle", ObjectType.Id, False)
		o.Add(p10)

		' The action takes effect only once it is stored in the inherited _actions collection,
		' which is why this line comes last.
		Me._actions.Add(o)
	End Sub

	''' <summary>
	''' The script-visible member name, which matches the ChartWizard method that Execute calls.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "ChartWizard"
		End Get
	End Property

	''' <summary>
	''' Declares that this resolver applies to chart elements, the same type id that CanHandle
	''' checks at runtime.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelChartType.Id
		End Get
	End Property

	''' <summary>
	''' The declared result type is the empty type, as passed to the action's base constructor, even
	''' though Execute hands back the incoming chart result.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.EmptyType.Id
		End Get
	End Property

	''' <summary>
	''' Shadows the base Id with the resolver's own key. TypeId returns it, so the shared lookup and
	''' the per-instance lookup agree.
	''' </summary>
	Public Shared Shadows ReadOnly Property Id() As String
		Get
			Return "excel.chartwizard"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' Key used to pick the image shown for this resolver.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "chartwizard"
		End Get
	End Property

	''' <summary>
	''' Nested action that does the actual work for the resolver and is registered by
	''' InitializeMetadata.
	''' </summary>
	Public Class action_chart_chartwizard
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Passes the action name "chart" and its subject and result type ids, which are the
			' same pair that SubjectTypeIds and ResultTypeIds report.
			MyBase.New("chart", attributes, ExcelChartType.Id, cyrevan.script.common.EmptyType.Id)
		End Sub

		''' <summary>
		''' Looks only at the type id of the previous element's result. Any other subject type
		''' returns False, so Execute is never reached for it.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartType.Id Then
				Return True
			Else
				Return False
			End If

		End Function

		''' <summary>
		''' Picks a branch from the number of script arguments. Each argument is converted by
		''' ScriptUtils.ParseAccessorParam before the call, and the first matching Has…Params test
		''' wins. If no branch matches, no call is made and accessor.result is returned unchanged,
		''' with resolved left as it was.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.Has0Params Then
				Dim obj = accessor.prev.result.Obj
				' With no arguments, every ChartWizard option is omitted, so the chart's defaults
				' apply.
				obj.ChartWizard()

				' The chart itself is the result rather than anything ChartWizard returns, which
				' lets a script chain further chart calls. Marking the accessor resolved tells the
				' engine this element is done.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has1Params Then
				Dim obj = accessor.prev.result.Obj
				' For one to ten arguments, the first script argument is treated as gallery, not
				' as the Source parameter declared first in the metadata. Supplying a source range
				' is therefore possible only in the eleven-argument form.
				Dim gallery = ScriptUtils.ParseAccessorParam(accessor.param1)
				obj.ChartWizard(gallery)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has2Params Then
				Dim obj = accessor.prev.result.Obj
				Dim gallery = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim format = ScriptUtils.ParseAccessorParam(accessor.param2)
				' Example: the script call ChartWizard(a, b) lands here, so a becomes gallery and
				' b becomes format, and every later option is left out.
				obj.ChartWizard(gallery, format)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has3Params Then
				Dim obj = accessor.prev.result.Obj
				Dim gallery = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim format = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim plotBy = ScriptUtils.ParseAccessorParam(accessor.param3)
				' Arguments are positional only, so to set plotBy a script must also supply
				' gallery and format before it.
				obj.ChartWizard(gallery, format, plotBy)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has4Params Then
				Dim obj = accessor.prev.result.Obj
				Dim gallery = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim format = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim plotBy = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim categoryLabels = ScriptUtils.ParseAccessorParam(accessor.param4)
				obj.ChartWizard(gallery, format, plotBy, categoryLabels)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has5Params Then
				Dim obj = accessor.prev.result.Obj
				Dim gallery = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim format = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim plotBy = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim categoryLabels = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim seriesLabels = ScriptUtils.ParseAccessorParam(accessor.param5)
				obj.ChartWizard(gallery, format, plotBy, categoryLabels, seriesLabels)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has6Params Then
				Dim obj = accessor.prev.result.Obj
				Dim gallery = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim format = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim plotBy = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim categoryLabels = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim seriesLabels = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim hasLegend = ScriptUtils.ParseAccessorParam(accessor.param6)
				' With six arguments the sixth is hasLegend. The value is passed exactly as
				' ParseAccessorParam produced it, with no conversion to a Boolean here.
				obj.ChartWizard(gallery, format, plotBy, categoryLabels, seriesLabels, hasLegend)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has7Params Then
				Dim obj = accessor.prev.result.Obj
				Dim gallery = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim format = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim plotBy = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim categoryLabels = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim seriesLabels = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim hasLegend = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim title = ScriptUtils.ParseAccessorParam(accessor.param7)
				obj.ChartWizard(gallery, format, plotBy, categoryLabels, seriesLabels, hasLegend, title)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has8Params Then
				Dim obj = accessor.prev.result.Obj
				Dim gallery = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim format = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim plotBy = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim categoryLabels = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim seriesLabels = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim hasLegend = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim title = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim categoryTitle = ScriptUtils.ParseAccessorParam(accessor.param8)
				' Titles follow the same rule: setting categoryTitle requires all seven preceding
				' arguments.
				obj.ChartWizard(gallery, format, plotBy, categoryLabels, seriesLabels, hasLegend, title, categoryTitle)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has9Params Then
				Dim obj = accessor.prev.result.Obj
				Dim gallery = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim format = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim plotBy = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim categoryLabels = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim seriesLabels = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim hasLegend = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim title = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim categoryTitle = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim valueTitle = ScriptUtils.ParseAccessorParam(accessor.param9)
				obj.ChartWizard(gallery, format, plotBy, categoryLabels, seriesLabels, hasLegend, title, categoryTitle, valueTitle)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has10Params Then
				Dim obj = accessor.prev.result.Obj
				Dim gallery = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim format = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim plotBy = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim categoryLabels = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim seriesLabels = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim hasLegend = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim title = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim categoryTitle = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim valueTitle = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim extraTitle = ScriptUtils.ParseAccessorParam(accessor.param10)
				' Ten arguments fill every option except the source, so this branch fixes
				' extraTitle as the tenth.
				obj.ChartWizard(gallery, format, plotBy, categoryLabels, seriesLabels, hasLegend, title, categoryTitle, valueTitle, extraTitle)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has11Params Then
				Dim obj = accessor.prev.result.Obj
				' Only here does the index shift by one: param1 is the source, and gallery through
				' extraTitle move to param2 through param11. For example, the second script
				' argument is format in the ten-argument form but gallery in this one.
				Dim source = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim gallery = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim format = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim plotBy = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim categoryLabels = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim seriesLabels = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim hasLegend = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim title = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim categoryTitle = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim valueTitle = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim extraTitle = ScriptUtils.ParseAccessorParam(accessor.param11)
				' This is the only call that passes a source, matching the full parameter list
				' registered in InitializeMetadata.
				obj.ChartWizard(source, gallery, format, plotBy, categoryLabels, seriesLabels, hasLegend, title, categoryTitle, valueTitle, extraTitle)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			End If

			' Returns the pass-through chart result set by whichever branch ran, or the accessor's
			' existing result if no branch matched.
			Return accessor.result
		End Function

	End Class


End Class
