' Maps script calls to the Excel members Clear, ClearSettings, ClearTable, ClearToMatchStyle,
' ClearValueFilters and ClipboardFormats, with one resolver class per member name. Each resolver
' is exported for composition as an IElementResolver. Its InitializeMetadata registers one nested
' action for each subject type it supports. At resolve time an action's CanHandle compares the
' type id of the previous step's result with its own subject type. Execute then takes the wrapped
' object from that result, calls the member on it by late binding, stores the wrapped outcome in
' the accessor and marks the accessor resolved. The accessor is the only state that passes between
' steps: prev.result is read, and result and resolved are written.
Imports cyrevan.script.common
Imports RA = cyrevan.script.common.ResolverActionAttributes

#Region "Clear Resolver"

''' <summary>
''' The MEF Export attribute lets a container that collects IElementResolver parts find this class
''' without explicit registration, and the container builds it through the parameterless
''' constructor.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ClearResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	''' <summary>
	''' Registers eight method-style actions, one for each type id joined in SubjectTypeIds and in
	''' the same order. The nested action classes differ in the subject type they accept and in
	''' whether they keep Clear's return value.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_cellformat_clear As New action_cellformat_clear(RA.Method)
		_actions.Add(action_cellformat_clear)
		Dim action_chartarea_clear As New action_chartarea_clear(RA.Method)
		_actions.Add(action_chartarea_clear)
		Dim action_colorstops_clear As New action_colorstops_clear(RA.Method)
		_actions.Add(action_colorstops_clear)
		Dim action_legend_clear As New action_legend_clear(RA.Method)
		_actions.Add(action_legend_clear)
		Dim action_range_clear As New action_range_clear(RA.Method)
		_actions.Add(action_range_clear)
		Dim action_sortfields_clear As New action_sortfields_clear(RA.Method)
		_actions.Add(action_sortfields_clear)
		Dim action_tablestyleelement_clear As New action_tablestyleelement_clear(RA.Method)
		_actions.Add(action_tablestyleelement_clear)
		Dim action_xpath_clear As New action_xpath_clear(RA.Method)
		_actions.Add(action_xpath_clear)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Clear"
		End Get
	End Property

	''' <summary>
	''' Joins the eight accepted subject type ids with single commas and no spaces, in the same
	''' order as the registered actions. The joined string begins with the cell format id, then the
	''' chart area id, and ends with the xpath id.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelCellFormatType.Id + "," + _
					ExcelChartAreaType.Id + "," + _
					ExcelColorStopsType.Id + "," + _
					ExcelLegendType.Id + "," + _
					ExcelRangeType.Id + "," + _
					ExcelSortFieldsType.Id + "," + _
					ExcelTableStyleElementType.Id + "," + _
					ExcelXPathType.Id
		End Get
	End Property

	''' <summary>
	''' Reports only the generic object type id. The actions declare finer result types in their
	''' constructors: object for chart area, legend and range, and the empty type for the other
	''' five.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ObjectType.Id
		End Get
	End Property



	''' <summary>
	''' Shadows the base class's shared Id so that ClearResolver.Id names this resolver. TypeId
	''' returns the same value, so the instance property and the shared property always agree.
	''' </summary>
	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.clear"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' The image key is the resolver name in lower case, the same pattern used by every resolver
	''' below.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "clear"
		End Get
	End Property

	''' <summary>
	''' Handles Clear when the subject is a cell format. It declares the empty type as its result
	''' because Execute discards whatever Clear returns.
	''' </summary>
	Public Class action_cellformat_clear : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, EmptyType.Id)
		End Sub

		''' <summary>
		''' Accepts the step only when the previous result carries exactly the cell format type id.
		''' A generic object result, or any other Excel type, returns False and is not handled by
		''' this action.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelCellFormatType.Id) Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Obj is declared As Object, so Clear is bound at run time against whatever the wrapped
		''' object exposes. A missing or mismatched member surfaces as a run-time exception, not a
		''' compile error. The step then yields the shared empty result.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj
			obj.Clear()
			accessor.result = EmptyType.Result
			' Sets resolved only after result has been assigned, so a resolved accessor always
			' holds the value produced by this call. The same value is also returned.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles Clear on a chart area. Unlike the cell format action, it keeps the call's return
	''' value.
	''' </summary>
	Public Class action_chartarea_clear : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, ObjectType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelChartAreaType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj
			' Late binding lets Clear be used as a function here. Its value is captured even
			' though the chart area action's sibling Execute methods for cell formats ignore
			' theirs.
			Dim result = obj.Clear()
			' Wraps the returned value as a generic object result. A chained step therefore sees
			' the object type id rather than the chart area type id.
			accessor.result = ObjectType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles Clear on a color stops collection. It discards the return value and yields the empty
	''' result, like the cell format action.
	''' </summary>
	Public Class action_colorstops_clear : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("colorstops", attributes, ExcelColorStopsType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelColorStopsType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj
			obj.Clear()
			accessor.result = EmptyType.Result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles Clear on a legend. It keeps the return value and wraps it as a generic object
	''' result.
	''' </summary>
	Public Class action_legend_clear : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("legend", attributes, ExcelLegendType.Id, ObjectType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelLegendType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj
			Dim result = obj.Clear()
			accessor.result = ObjectType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles Clear on a range, with the same capture-and-wrap pattern as the chart area and
	''' legend actions.
	''' </summary>
	Public Class action_range_clear : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj
			' Whatever the range's Clear returns is stored unchanged, including Nothing if that is
			' what comes back, and is wrapped as an object result.
			Dim result = obj.Clear()
			accessor.result = ObjectType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles Clear on a sort fields collection. It declares and returns the empty type.
	''' </summary>
	Public Class action_sortfields_clear : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("sortfields", attributes, ExcelSortFieldsType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelSortFieldsType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj
			' The return value, if any, is dropped, so a following step can only see the empty
			' result.
			obj.Clear()
			accessor.result = EmptyType.Result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles Clear on a table style element. It declares and returns the empty type.
	''' </summary>
	Public Class action_tablestyleelement_clear : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("tablestyleelement", attributes, ExcelTableStyleElementType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelTableStyleElementType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj
			obj.Clear()
			accessor.result = EmptyType.Result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles Clear on an xpath object. It declares and returns the empty type.
	''' </summary>
	Public Class action_xpath_clear : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("xpath", attributes, ExcelXPathType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelXPathType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj
			obj.Clear()
			accessor.result = EmptyType.Result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

#End Region

#Region "ClearSettings Resolver"

''' <summary>
''' Resolves ClearSettings for one subject type, XML data binding. The single subject id, the single
''' result id and the single registered action all name the same pair of types.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ClearSettingsResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	''' <summary>
	''' Only one action is registered, so CanHandle on that action is the only gate for this
	''' resolver.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_xmldatabinding_clearsettings As New action_xmldatabinding_clearsettings(RA.Method)
		_actions.Add(action_xmldatabinding_clearsettings)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ClearSettings"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXmlDataBindingType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return EmptyType.Id
		End Get
	End Property



	''' <summary>
	''' Shadows the base shared Id, just as ClearResolver.Id does, and is returned by TypeId.
	''' </summary>
	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.clearsettings"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "clearsettings"
		End Get
	End Property

	''' <summary>
	''' Handles ClearSettings on an XML data binding object. It has the same structure as the Clear
	''' actions that return nothing.
	''' </summary>
	Public Class action_xmldatabinding_clearsettings : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("xmldatabinding", attributes, ExcelXmlDataBindingType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelXmlDataBindingType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj
			' The late-bound call needs the wrapped object to expose a parameterless
			' ClearSettings. Any return value is ignored.
			obj.ClearSettings()
			accessor.result = EmptyType.Result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

#End Region

#Region "ClearTable Resolver"

''' <summary>
''' Resolves ClearTable for pivot tables only. It has one action, and both its subject and result
''' ids match that action.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ClearTableResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	''' <summary>
	''' Registers the pivot table action as a method-style action with no parameters.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_pivottable_cleartable As New action_pivottable_cleartable(RA.Method)
		_actions.Add(action_pivottable_cleartable)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ClearTable"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelPivotTableType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return EmptyType.Id
		End Get
	End Property



	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.cleartable"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "cleartable"
		End Get
	End Property

	Public Class action_pivottable_cleartable : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj
			' Called with no arguments through late binding. The step always ends with the empty
			' result when the call returns.
			obj.ClearTable()
			accessor.result = EmptyType.Result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

#End Region

#Region "ClearToMatchStyle Resolver"

''' <summary>
''' Resolves ClearToMatchStyle for charts only. It has one action, and the result is the empty type.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ClearToMatchStyleResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	''' <summary>
	''' Registers the single chart action. CanHandle requires the previous result to carry exactly
	''' the chart type id.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_chart_cleartomatchstyle As New action_chart_cleartomatchstyle(RA.Method)
		_actions.Add(action_chart_cleartomatchstyle)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ClearToMatchStyle"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelChartType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return EmptyType.Id
		End Get
	End Property



	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.cleartomatchstyle"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "cleartomatchstyle"
		End Get
	End Property

	Public Class action_chart_cleartomatchstyle : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj
			' Late-bound call on the wrapped chart. Nothing from the call is kept.
			obj.ClearToMatchStyle()
			accessor.result = EmptyType.Result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

#End Region

#Region "ClearValueFilters Resolver"

''' <summary>
''' Resolves ClearValueFilters for pivot fields only. The result is the empty type.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ClearValueFiltersResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	''' <summary>
	''' Registers the single pivot field action with no declared parameters.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_pivotfield_clearvaluefilters As New action_pivotfield_clearvaluefilters(RA.Method)
		_actions.Add(action_pivotfield_clearvaluefilters)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ClearValueFilters"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelPivotFieldType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return EmptyType.Id
		End Get
	End Property



	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.clearvaluefilters"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "clearvaluefilters"
		End Get
	End Property

	Public Class action_pivotfield_clearvaluefilters : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj
			' Late-bound call on the wrapped pivot field. The accessor receives the shared empty
			' result afterwards.
			obj.ClearValueFilters()
			accessor.result = EmptyType.Result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

#End Region

#Region "ClipboardFormats Resolver"

''' <summary>
''' Resolves ClipboardFormats on the application object. It is the only resolver here whose action
''' declares a parameter and returns the member's value.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ClipboardFormatsResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	''' <summary>
	''' Builds the action and attaches its parameter description before adding it to _actions, so
	''' the registered action already lists Index.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_application_clipboardformats As New action_application_clipboardformats(RA.Method)
		' Describes one parameter named Index, typed as the generic object. The third constructor
		' argument is passed as False.
		Dim param = New ElementResolverParameter("Index", ObjectType.Id, False)
		action_application_clipboardformats.Add(param)
		_actions.Add(action_application_clipboardformats)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ClipboardFormats"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelApplicationType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ObjectType.Id
		End Get
	End Property



	''' <summary>
	''' Shadows the base shared Id with this resolver's own id, which TypeId then returns.
	''' </summary>
	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.clipboardformats"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "clipboardformats"
		End Get
	End Property

	''' <summary>
	''' Handles ClipboardFormats on an application object. Unlike every other action in these
	''' resolvers, it branches on how many arguments the script step supplied.
	''' </summary>
	Public Class action_application_clipboardformats : Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Chooses the call form from the argument count. With no arguments it reads
		''' ClipboardFormats as a whole. With one argument it passes that argument to the member.
		''' Both branches wrap the value as a generic object result.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.Has0Params Then
				Dim obj As Object = accessor.prev.result.Obj
				Dim result = obj.ClipboardFormats
				accessor.result = ObjectType.Result(result)
				accessor.resolved = True
			ElseIf accessor.Has1Params Then
				Dim obj As Object = accessor.prev.result.Obj
				' The single argument goes through ScriptUtils.ParseAccessorParam first, so the
				' late-bound call receives the parsed value rather than the accessor's raw param1.
				Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				' With late binding, the parentheses are resolved at run time as an argument to
				' ClipboardFormats, so the member must accept one argument.
				Dim result = obj.ClipboardFormats(p1)
				accessor.result = ObjectType.Result(result)
				accessor.resolved = True
			End If
			' When two or more arguments are supplied, neither branch runs. The accessor's result
			' keeps whatever it already held, resolved is not set here, and that existing result
			' is what gets returned.
			Return accessor.result
		End Function
	End Class

End Class

#End Region
