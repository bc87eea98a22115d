' Supplies the script engine's Name member for 56 kinds of Excel object wrapper, reading the
' wrapped object's Name for every kind and also writing it for some of them. NameResolver is
' exported through MEF as an IElementResolver and declares the subject and result type ids it
' covers. In InitializeMetadata it fills its inherited _actions list with one nested action per
' subject type. During resolution, each action's CanHandle compares the type id of the preceding
' result in the accessor chain with its own single type id. The matching action's Execute then
' reads obj.Name from that result's wrapped object, or writes it when the accessor is assigning a
' value. Every Execute sets accessor.result and accessor.resolved and returns that same result, so
' a caller may read either.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exporting under the IElementResolver contract is what lets a MEF container that imports
''' IElementResolver discover this class; without the attribute, that container does not see this
''' resolver at all.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class NameResolver

	Inherits AbstractExcelResolver

	''' <summary>
	''' Shared key for this resolver; TypeId near the end of the class returns this same value, so
	''' editing the text here changes both places at once.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.name"
		End Get
	End Property

	''' <summary>
	''' Fixed label for the resolver, separate from the Id key above; nothing inside this class
	''' reads it.
	''' </summary>
	Public Overrides ReadOnly Property Name As String
		Get
			Return "Name"
		End Get
	End Property

	''' <summary>
	''' Covers 56 subject types, in the same order as the nested action classes and their
	''' registrations in InitializeMetadata. When a type is added or removed, keep all three places
	''' in step. Otherwise a listed type has no action to handle it, or an action exists for a type
	''' that is not listed.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Ids are joined with bare commas and no spaces. For two ids a and b the property
			' yields "a,b", and each further id adds one comma and the id text.
			Return ExcelActionType.Id & "," & ExcelAddInType.Id & "," & ExcelApplicationType.Id & "," & ExcelAxisTitleType.Id & "," & ExcelCalculatedMemberType.Id & "," & ExcelChartType.Id & "," & ExcelChartAreaType.Id & "," & ExcelChartObjectType.Id & "," & ExcelChartTitleType.Id & "," & ExcelCubeFieldType.Id & "," & ExcelCustomPropertyType.Id & "," & ExcelCustomViewType.Id & "," & ExcelDataLabelType.Id & "," & ExcelDataLabelsType.Id & "," & ExcelDisplayUnitLabelType.Id & "," & ExcelDownBarsType.Id & "," & ExcelDropLinesType.Id & "," & ExcelErrorBarsType.Id & "," & ExcelFloorType.Id & "," & ExcelFontType.Id & "," & ExcelGridlinesType.Id & "," & ExcelHiLoLinesType.Id & "," & ExcelHyperlinkType.Id & "," & ExcelLegendType.Id & "," & ExcelListColumnType.Id & "," & ExcelListObjectType.Id & "," & ExcelNameType.Id & "," & ExcelOLEObjectType.Id & "," & ExcelParameterType.Id & "," & ExcelPivotFieldType.Id & "," & ExcelPivotFilterType.Id & "," & ExcelPivotItemType.Id & "," & ExcelPivotTableType.Id & "," & ExcelPlotAreaType.Id & "," & ExcelQueryTableType.Id & "," & ExcelRangeType.Id & "," & ExcelRecentFileType.Id & "," & ExcelScenarioType.Id & "," & ExcelSeriesType.Id & "," & ExcelSeriesLinesType.Id & "," & ExcelShapeType.Id & "," & ExcelShapeRangeType.Id & "," & ExcelSmartTagType.Id & "," & ExcelSmartTagActionType.Id & "," & ExcelStyleType.Id & "," & ExcelTableStyleType.Id & "," & ExcelTickLabelsType.Id & "," & ExcelTrendlineType.Id & "," & ExcelUpBarsType.Id & "," & ExcelUserAccessType.Id & "," & ExcelWallsType.Id & "," & ExcelWorkbookType.Id & "," & ExcelWorkbookConnectionType.Id & "," & ExcelWorksheetType.Id & "," & ExcelXmlMapType.Id & "," & ExcelXmlSchemaType.Id
		End Get
	End Property

	''' <summary>
	''' Lists the two result kinds the actions produce. StringType is used by every action except
	''' two. ObjectType is needed because action_font_name and action_range_name are built with
	''' ObjectType.Id and wrap their reads with ObjectType.Result.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return StringType.Id & "," & ObjectType.Id
		End Get
	End Property

	''' <summary>
	''' Name action for action wrappers, and the template that every read-only action below follows.
	''' It reads the Name of the object held by the previous chain result and never writes. Execute
	''' does not look at accessor.isSettingValue, so an assignment routed here is treated as a read.
	''' </summary>
	Public Class action_action_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			' The base constructor takes, in order, the tag string, the attributes (Nothing when
			' built in InitializeMetadata), the subject type id that CanHandle also checks, and
			' the result type id that matches the StringType.Result built in Execute.
			MyBase.New("action", attributes, ExcelActionType.Id, StringType.Id)
		End Sub

		''' <summary>
		''' The resolver, scope and context are received but unused; the decision rests on the
		''' accessor alone.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Matching is exact string equality on the previous link's result type id, so this
			' action applies only when the element before Name resolved to an action wrapper.
			' accessor.prev and its result must not be Nothing, or the member access throws a
			' NullReferenceException before any comparison.
			If accessor.prev.result.TypeId = ExcelActionType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Obj is the wrapped object itself, not the wrapper. No cast is applied, so the Name
			' access on the next line depends on that object exposing a Name member at the time of
			' the call.
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			' The raw name is wrapped as a StringType result, which matches the StringType.Id
			' given to the base constructor.
			accessor.result = StringType.Result([name])
			' Every path of every action in this class sets resolved together with result.
			' Returning before this line would leave the flag unset even though a value was
			' produced.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for add-in wrappers. The flow is the same as action_action_name; only the
	''' type id passed to the base constructor and tested in CanHandle differs.
	''' </summary>
	Public Class action_addin_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("addin", attributes, ExcelAddInType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' A wrapper of any other type fails this test, including other Excel types, and is
			' left to the remaining registered actions.
			If accessor.prev.result.TypeId = ExcelAddInType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			' Example: for an add-in whose Name is MyTools, name holds "MyTools" and the next line
			' stores StringType.Result("MyTools") in accessor.result.
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for the application wrapper. Like the other read-only actions, an assignment
	''' that reaches this Execute is handled as a plain read, and accessor.value is never consulted.
	''' </summary>
	Public Class action_application_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' There is no guard for a Nothing Obj. A missing wrapped object makes the Name access
			' fail instead of producing an empty result.
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for axis titles, matched only on ExcelAxisTitleType.Id.
	''' </summary>
	Public Class action_axistitle_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			' The name is fetched at call time and the action keeps no copy. A later rename of the
			' same axis title therefore shows up on the next resolution.
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for calculated members, matched on ExcelCalculatedMemberType.Id.
	''' </summary>
	Public Class action_calculatedmember_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("calculatedmember", attributes, ExcelCalculatedMemberType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelCalculatedMemberType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			' Example: a calculated member named Margin yields StringType.Result("Margin"), which
			' is stored in accessor.result and returned unchanged two lines later.
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' First read-write action in the class. In setting mode it assigns a new name to the chart;
	''' otherwise it reads the name exactly as the read-only actions do. The same two-branch shape
	''' recurs in every writable action below, each differing only in its type id.
	''' </summary>
	Public Class action_chart_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("chart", attributes, ExcelChartType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' isSettingValue alone chooses the branch. The setter then reads accessor.value.StrVal
			' with no check, so accessor.value must hold the assigned value whenever this flag is
			' true.
			If accessor.isSettingValue Then
				' The incoming text goes through ScriptUtils.UndoubleQuotes before it is written.
				' What lands on the chart is therefore the processed string, not the raw StrVal.
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				' This writes straight to the live wrapped chart. Nothing here restores the old
				' name, so the rename stands even if a later step in the chain fails.
				obj.Name = pname
				' After a set, the result is the chart wrapper itself, still carrying the chart
				' type id, rather than the new name. A chained element that follows the assignment
				' therefore sees the chart, not a string.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				' Read branch: identical to the read-only actions, typed as a string result.
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for chart areas. Unlike the chart action above, it has no setter branch.
	''' </summary>
	Public Class action_chartarea_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' A chart wrapper does not match here even though a chart area belongs to a chart,
			' because type ids are compared as whole strings.
			If accessor.prev.result.TypeId = ExcelChartAreaType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for chart objects, with the same two branches as action_chart_name.
	''' </summary>
	Public Class action_chartobject_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' Example: setting Name to a value whose StrVal is "Sales" runs it through
				' UndoubleQuotes, assigns the outcome to obj.Name, and leaves accessor.result
				' pointing at the chart object wrapper.
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for chart titles, matched only on ExcelChartTitleType.Id.
	''' </summary>
	Public Class action_charttitle_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			' Whatever Name returns is handed to StringType.Result as it is; this action does no
			' trimming or validation of its own.
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for cube fields.
	''' </summary>
	Public Class action_cubefield_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			' Every read-only action ends in this order: set result, set resolved, return result.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for custom properties. The setter renames the property on the wrapped object
	''' and keeps the property wrapper as the result, so further members can chain from it.
	''' </summary>
	Public Class action_customproperty_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("customproperty", attributes, ExcelCustomPropertyType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelCustomPropertyType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' The new value is read through StrVal. The font and range actions instead convert
				' AnyVal with CStr; the other writable actions all rely on StrVal for the text.
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for custom views.
	''' </summary>
	Public Class action_customview_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("customview", attributes, ExcelCustomViewType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelCustomViewType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			' The same lookup shape is used as for every other read-only type; the code here does
			' not depend on which Excel type the object is.
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for a single data label. The DataLabels wrapper below has its own type id and
	''' its own action.
	''' </summary>
	Public Class action_datalabel_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' ExcelDataLabelsType.Id is a different id, so the plural wrapper never reaches this
			' action.
			If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for DataLabels wrappers. It is kept apart from action_datalabel_name because
	''' each CanHandle accepts exactly one type id.
	''' </summary>
	Public Class action_datalabels_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for display unit labels.
	''' </summary>
	Public Class action_displayunitlabel_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for DownBars wrappers.
	''' </summary>
	Public Class action_downbars_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("downbars", attributes, ExcelDownBarsType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelDownBarsType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for DropLines wrappers.
	''' </summary>
	Public Class action_droplines_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("droplines", attributes, ExcelDropLinesType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelDropLinesType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for ErrorBars wrappers.
	''' </summary>
	Public Class action_errorbars_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("errorbars", attributes, ExcelErrorBarsType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelErrorBarsType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for chart floors.
	''' </summary>
	Public Class action_floor_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("floor", attributes, ExcelFloorType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelFloorType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for fonts. It is one of two actions in this class, with action_range_name,
	''' that use ObjectType instead of StringType for the result.
	''' </summary>
	Public Class action_font_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			' ObjectType.Id here pairs with ObjectType.Result in the read branch. Changing one
			' without the other would declare a result type the action does not produce.
			MyBase.New("font", attributes, ExcelFontType.Id, ObjectType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelFontType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' The assigned value comes from AnyVal and is converted with CStr before
				' UndoubleQuotes. A non-string script value such as the number 12 therefore
				' becomes the text "12" before it is set as the font name.
				Dim pname As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				' As with the string setters, the font wrapper itself becomes the result, so
				' chaining continues from the font.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				' The read branch wraps the raw Name value as an ObjectType result. Its kind is
				' whatever the font object returns and is not forced to a string.
				accessor.result = ObjectType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for gridlines.
	''' </summary>
	Public Class action_gridlines_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("gridlines", attributes, ExcelGridlinesType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelGridlinesType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for HiLoLines wrappers.
	''' </summary>
	Public Class action_hilolines_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("hilolines", attributes, ExcelHiLoLinesType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelHiLoLinesType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for hyperlinks, matched only on ExcelHyperlinkType.Id.
	''' </summary>
	Public Class action_hyperlink_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelHyperlinkType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for legends.
	''' </summary>
	Public Class action_legend_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("legend", attributes, ExcelLegendType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelLegendType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for list columns, with the chart-style setter and getter branches.
	''' </summary>
	Public Class action_listcolumn_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("listcolumn", attributes, ExcelListColumnType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelListColumnType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' Example: assigning "Total" renames the column and returns the column wrapper;
				' reading afterwards yields StringType.Result with the name as the column now
				' reports it.
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for list objects.
	''' </summary>
	Public Class action_listobject_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("listobject", attributes, ExcelListObjectType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				' The list object is renamed in place, and accessor.result keeps the list object
				' wrapper rather than the new text.
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for Excel Name objects, matched on ExcelNameType.Id. The subject type and
	''' the member are both called Name, which is why the class name repeats the word.
	''' </summary>
	Public Class action_name_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("name", attributes, ExcelNameType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelNameType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				' Renames the defined name itself. The chain then continues from the same Name
				' wrapper, not from a string.
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for OLE objects.
	''' </summary>
	Public Class action_oleobject_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for parameters, matched on ExcelParameterType.Id.
	''' </summary>
	Public Class action_parameter_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("parameter", attributes, ExcelParameterType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelParameterType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for pivot fields.
	''' </summary>
	Public Class action_pivotfield_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for pivot filters, unlike the writable pivot field, pivot item and pivot
	''' table actions on either side of it.
	''' </summary>
	Public Class action_pivotfilter_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for pivot items.
	''' </summary>
	Public Class action_pivotitem_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for pivot tables.
	''' </summary>
	Public Class action_pivottable_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				' Only obj.Name changes; the pivot table wrapper stays the current result after
				' the assignment.
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for plot areas.
	''' </summary>
	Public Class action_plotarea_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPlotAreaType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for query tables.
	''' </summary>
	Public Class action_querytable_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("querytable", attributes, ExcelQueryTableType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for ranges. Like the font action, it is declared with ObjectType.Id as its
	''' result type, so the read branch returns an ObjectType result.
	''' </summary>
	Public Class action_range_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelRangeType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' This uses the same CStr over AnyVal conversion as the font action, so the
				' assigned value need not be a script string.
				Dim pname As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				' Whatever the range object returns for Name is wrapped without conversion to
				' text.
				accessor.result = ObjectType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for recent-file entries.
	''' </summary>
	Public Class action_recentfile_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("recentfile", attributes, ExcelRecentFileType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelRecentFileType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for scenarios.
	''' </summary>
	Public Class action_scenario_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("scenario", attributes, ExcelScenarioType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelScenarioType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for chart series.
	''' </summary>
	Public Class action_series_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("series", attributes, ExcelSeriesType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for SeriesLines wrappers, separate from the writable series action just
	''' above.
	''' </summary>
	Public Class action_serieslines_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("serieslines", attributes, ExcelSeriesLinesType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelSeriesLinesType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for shapes.
	''' </summary>
	Public Class action_shape_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("shape", attributes, ExcelShapeType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelShapeType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for shape ranges. It has its own type id, so a single shape wrapper is
	''' handled by action_shape_name instead.
	''' </summary>
	Public Class action_shaperange_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for smart tags.
	''' </summary>
	Public Class action_smarttag_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("smarttag", attributes, ExcelSmartTagType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelSmartTagType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for smart tag actions; its type id differs from the smart tag id, so each
	''' reaches only its own action.
	''' </summary>
	Public Class action_smarttagaction_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelSmartTagActionType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for styles.
	''' </summary>
	Public Class action_style_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("style", attributes, ExcelStyleType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelStyleType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for table styles, which are distinct from the plain style wrapper above.
	''' </summary>
	Public Class action_tablestyle_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("tablestyle", attributes, ExcelTableStyleType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelTableStyleType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for tick labels.
	''' </summary>
	Public Class action_ticklabels_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for trendlines.
	''' </summary>
	Public Class action_trendline_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("trendline", attributes, ExcelTrendlineType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelTrendlineType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for UpBars wrappers.
	''' </summary>
	Public Class action_upbars_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("upbars", attributes, ExcelUpBarsType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelUpBarsType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for user-access entries.
	''' </summary>
	Public Class action_useraccess_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("useraccess", attributes, ExcelUserAccessType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelUserAccessType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for chart walls.
	''' </summary>
	Public Class action_walls_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("walls", attributes, ExcelWallsType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWallsType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for workbooks. Unlike worksheets, there is no setter branch, so assigning
	''' Name to a workbook reaches Execute as a read.
	''' </summary>
	Public Class action_workbook_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for workbook connections.
	''' </summary>
	Public Class action_workbookconnection_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("workbookconnection", attributes, ExcelWorkbookConnectionType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorkbookConnectionType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for worksheets.
	''' </summary>
	Public Class action_worksheet_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' Example: assigning a value whose StrVal is "Data" renames the sheet and keeps
				' the worksheet wrapper as the result; a later read of Name gives
				' StringType.Result with the sheet's current name.
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-write Name for XML maps.
	''' </summary>
	Public Class action_xmlmap_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelXmlMapType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim pname As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
				obj.Name = pname
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim [name] = obj.Name
				accessor.result = StringType.Result([name])
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Read-only Name for XML schemas; this is the last nested action and closes the list declared
	''' in SubjectTypeIds.
	''' </summary>
	Public Class action_xmlschema_name : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("xmlschema", attributes, ExcelXmlSchemaType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelXmlSchemaType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim [name] = obj.Name
			accessor.result = StringType.Result([name])
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Fills the inherited _actions list with one instance of each nested action, 56 in all.
	''' Registrations follow the SubjectTypeIds order. Each CanHandle tests a different type id, so
	''' as long as those ids are distinct, at most one action accepts a given previous result and
	''' the order does not decide between them.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' Nothing is passed as the attributes for this action and every one after it, so none
		' receives per-action attribute data from here.
		Dim action_action_name As New action_action_name(Nothing)
		_actions.Add(action_action_name)

		Dim action_addin_name As New action_addin_name(Nothing)
		_actions.Add(action_addin_name)

		Dim action_application_name As New action_application_name(Nothing)
		_actions.Add(action_application_name)

		Dim action_axistitle_name As New action_axistitle_name(Nothing)
		_actions.Add(action_axistitle_name)

		Dim action_calculatedmember_name As New action_calculatedmember_name(Nothing)
		_actions.Add(action_calculatedmember_name)

		Dim action_chart_name As New action_chart_name(Nothing)
		_actions.Add(action_chart_name)

		Dim action_chartarea_name As New action_chartarea_name(Nothing)
		_actions.Add(action_chartarea_name)

		Dim action_chartobject_name As New action_chartobject_name(Nothing)
		_actions.Add(action_chartobject_name)

		Dim action_charttitle_name As New action_charttitle_name(Nothing)
		_actions.Add(action_charttitle_name)

		Dim action_cubefield_name As New action_cubefield_name(Nothing)
		_actions.Add(action_cubefield_name)

		Dim action_customproperty_name As New action_customproperty_name(Nothing)
		_actions.Add(action_customproperty_name)

		Dim action_customview_name As New action_customview_name(Nothing)
		_actions.Add(action_customview_name)

		Dim action_datalabel_name As New action_datalabel_name(Nothing)
		_actions.Add(action_datalabel_name)

		Dim action_datalabels_name As New action_datalabels_name(Nothing)
		_actions.Add(action_datalabels_name)

		Dim action_displayunitlabel_name As New action_displayunitlabel_name(Nothing)
		_actions.Add(action_displayunitlabel_name)

		Dim action_downbars_name As New action_downbars_name(Nothing)
		_actions.Add(action_downbars_name)

		Dim action_droplines_name As New action_droplines_name(Nothing)
		_actions.Add(action_droplines_name)

		Dim action_errorbars_name As New action_errorbars_name(Nothing)
		_actions.Add(action_errorbars_name)

		Dim action_floor_name As New action_floor_name(Nothing)
		_actions.Add(action_floor_name)

		' The font and range registrations add the two actions that return ObjectType results, as
		' declared in ResultTypeIds.
		Dim action_font_name As New action_font_name(Nothing)
		_actions.Add(action_font_name)

		Dim action_gridlines_name As New action_gridlines_name(Nothing)
		_actions.Add(action_gridlines_name)

		Dim action_hilolines_name As New action_hilolines_name(Nothing)
		_actions.Add(action_hilolines_name)

		Dim action_hyperlink_name As New action_hyperlink_name(Nothing)
		_actions.Add(action_hyperlink_name)

		Dim action_legend_name As New action_legend_name(Nothing)
		_actions.Add(action_legend_name)

		Dim action_listcolumn_name As New action_listcolumn_name(Nothing)
		_actions.Add(action_listcolumn_name)

		Dim action_listobject_name As New action_listobject_name(Nothing)
		_actions.Add(action_listobject_name)

		' Registers the action for Excel Name objects; it is a subject type like the others and is
		' unrelated to this resolver's own Name property.
		Dim action_name_name As New action_name_name(Nothing)
		_actions.Add(action_name_name)

		Dim action_oleobject_name As New action_oleobject_name(Nothing)
		_actions.Add(action_oleobject_name)

		Dim action_parameter_name As New action_parameter_name(Nothing)
		_actions.Add(action_parameter_name)

		Dim action_pivotfield_name As New action_pivotfield_name(Nothing)
		_actions.Add(action_pivotfield_name)

		Dim action_pivotfilter_name As New action_pivotfilter_name(Nothing)
		_actions.Add(action_pivotfilter_name)

		Dim action_pivotitem_name As New action_pivotitem_name(Nothing)
		_actions.Add(action_pivotitem_name)

		Dim action_pivottable_name As New action_pivottable_name(Nothing)
		_actions.Add(action_pivottable_name)

		Dim action_plotarea_name As New action_plotarea_name(Nothing)
		_actions.Add(action_plotarea_name)

		Dim action_querytable_name As New action_querytable_name(Nothing)
		_actions.Add(action_querytable_name)

		Dim action_range_name As New action_range_name(Nothing)
		_actions.Add(action_range_name)

		Dim action_recentfile_name As New action_recentfile_name(Nothing)
		_actions.Add(action_recentfile_name)

		Dim action_scenario_name As New action_scenario_name(Nothing)
		_actions.Add(action_scenario_name)

		Dim action_series_name As New action_series_name(Nothing)
		_actions.Add(action_series_name)

		Dim action_serieslines_name As New action_serieslines_name(Nothing)
		_actions.Add(action_serieslines_name)

		Dim action_shape_name As New action_shape_name(Nothing)
		_actions.Add(action_shape_name)

		Dim action_shaperange_name As New action_shaperange_name(Nothing)
		_actions.Add(action_shaperange_name)

		Dim action_smarttag_name As New action_smarttag_name(Nothing)
		_actions.Add(action_smarttag_name)

		Dim action_smarttagaction_name As New action_smarttagaction_name(Nothing)
		_actions.Add(action_smarttagaction_name)

		Dim action_style_name As New action_style_name(Nothing)
		_actions.Add(action_style_name)

		Dim action_tablestyle_name As New action_tablestyle_name(Nothing)
		_actions.Add(action_tablestyle_name)

		Dim action_ticklabels_name As New action_ticklabels_name(Nothing)
		_actions.Add(action_ticklabels_name)

		Dim action_trendline_name As New action_trendline_name(Nothing)
		_actions.Add(action_trendline_name)

		Dim action_upbars_name As New action_upbars_name(Nothing)
		_actions.Add(action_upbars_name)

		Dim action_useraccess_name As New action_useraccess_name(Nothing)
		_actions.Add(action_useraccess_name)

		Dim action_walls_name As New action_walls_name(Nothing)
		_actions.Add(action_walls_name)

		Dim action_workbook_name As New action_workbook_name(Nothing)
		_actions.Add(action_workbook_name)

		Dim action_workbookconnection_name As New action_workbookconnection_name(Nothing)
		_actions.Add(action_workbookconnection_name)

		Dim action_worksheet_name As New action_worksheet_name(Nothing)
		_actions.Add(action_worksheet_name)

		Dim action_xmlmap_name As New action_xmlmap_name(Nothing)
		_actions.Add(action_xmlmap_name)

		' Last registration. A new subject type needs an entry here as well as a nested class
		' above and an id in SubjectTypeIds.
		Dim action_xmlschema_name As New action_xmlschema_name(Nothing)
		_actions.Add(action_xmlschema_name)

	End Sub

	''' <summary>
	''' Returns the shared Id, so the instance and static keys always agree.
	''' </summary>
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' A single fixed image key, given as one string with no comma-separated parts.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "name"
		End Get
	End Property
End Class
