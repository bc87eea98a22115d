' Provides the script element "Left", which reads or writes the late-bound Left property of Excel
' objects that an earlier element in a script expression produced. The resolver is exported
' through MEF as an IElementResolver. Its metadata lists 19 subject types and the result types
' Double and Object. InitializeMetadata fills the inherited _actions list with one nested action
' per subject type. Each action's CanHandle accepts only the type id of the preceding result, and
' its Execute reads Left or, when a value is being assigned, writes it on the underlying COM
' object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets a MEF composition container find this class as an IElementResolver
''' without any explicit registration, so removing it hides the "Left" element from scripts.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class LeftResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers the actions in the same order as the ids in SubjectTypeIds, so a subject type
	''' added to one place must also be added to the other. Every action is created with
	''' ResolverActionAttributes.None. Each action's CanHandle compares against its own subject type
	''' id constant, so the order here only affects which action is tried first.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' The local variable has the same name as its nested class. It exists only to be added to
		' _actions and is not kept anywhere else.
		Dim action_application_left As New action_application_left(ResolverActionAttributes.None)
		Me._actions.Add(action_application_left)

		' The axis action is registered like the others, but its Execute has no setter branch, so
		' scripts can only read Left on an axis.
		Dim action_axis_left As New action_axis_left(ResolverActionAttributes.None)
		Me._actions.Add(action_axis_left)

		Dim action_axistitle_left As New action_axistitle_left(ResolverActionAttributes.None)
		Me._actions.Add(action_axistitle_left)

		Dim action_chartarea_left As New action_chartarea_left(ResolverActionAttributes.None)
		Me._actions.Add(action_chartarea_left)

		Dim action_chartobject_left As New action_chartobject_left(ResolverActionAttributes.None)
		Me._actions.Add(action_chartobject_left)

		Dim action_chartobjects_left As New action_chartobjects_left(ResolverActionAttributes.None)
		Me._actions.Add(action_chartobjects_left)

		Dim action_charttitle_left As New action_charttitle_left(ResolverActionAttributes.None)
		Me._actions.Add(action_charttitle_left)

		Dim action_datalabel_left As New action_datalabel_left(ResolverActionAttributes.None)
		Me._actions.Add(action_datalabel_left)

		Dim action_displayunitlabel_left As New action_displayunitlabel_left(ResolverActionAttributes.None)
		Me._actions.Add(action_displayunitlabel_left)

		Dim action_legend_left As New action_legend_left(ResolverActionAttributes.None)
		Me._actions.Add(action_legend_left)

		Dim action_legendentry_left As New action_legendentry_left(ResolverActionAttributes.None)
		Me._actions.Add(action_legendentry_left)

		Dim action_legendkey_left As New action_legendkey_left(ResolverActionAttributes.None)
		Me._actions.Add(action_legendkey_left)

		Dim action_oleobject_left As New action_oleobject_left(ResolverActionAttributes.None)
		Me._actions.Add(action_oleobject_left)

		Dim action_oleobjects_left As New action_oleobjects_left(ResolverActionAttributes.None)
		Me._actions.Add(action_oleobjects_left)

		Dim action_plotarea_left As New action_plotarea_left(ResolverActionAttributes.None)
		Me._actions.Add(action_plotarea_left)

		' The range action is the only one built with ObjectType.Id as its result type. That is
		' why ResultTypeIds lists ObjectType as well as Double.
		Dim action_range_left As New action_range_left(ResolverActionAttributes.None)
		Me._actions.Add(action_range_left)

		Dim action_shape_left As New action_shape_left(ResolverActionAttributes.None)
		Me._actions.Add(action_shape_left)

		Dim action_shaperange_left As New action_shaperange_left(ResolverActionAttributes.None)
		Me._actions.Add(action_shaperange_left)

		Dim action_window_left As New action_window_left(ResolverActionAttributes.None)
		Me._actions.Add(action_window_left)

	End Sub

	''' <summary>
	''' The element name scripts use to select this resolver. It is paired with the longer key
	''' returned by Id and TypeId.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Left"
		End Get
	End Property

	''' <summary>
	''' Builds a comma-separated list of the 19 subject type ids, with no spaces, in the same order
	''' the actions are registered. A type left out of this list while its action remains in
	''' _actions, or the reverse, makes the metadata disagree with what CanHandle accepts.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelApplicationType.Id &"," & ExcelAxisType.Id &"," & ExcelAxisTitleType.Id &"," & ExcelChartAreaType.Id &"," & ExcelChartObjectType.Id &"," & ExcelChartObjectsType.Id &"," & ExcelChartTitleType.Id &"," & ExcelDataLabelType.Id &"," & ExcelDisplayUnitLabelType.Id &"," & ExcelLegendType.Id &"," & ExcelLegendEntryType.Id &"," & ExcelLegendKeyType.Id &"," & ExcelOLEObjectType.Id &"," & ExcelOLEObjectsType.Id &"," & ExcelPlotAreaType.Id &"," & ExcelRangeType.Id &"," & ExcelShapeType.Id &"," & ExcelShapeRangeType.Id &"," & ExcelWindowType.Id
		End Get
	End Property

	''' <summary>
	''' Two result types are declared because 18 actions wrap their value with DoubleType.
	''' action_range_left wraps its value with ObjectType instead.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return DoubleType.Id & "," & ObjectType.Id
		End Get
	End Property
	
	''' <summary>
	''' A shared key, so code can refer to the resolver type without an instance. TypeId returns the
	''' same value, which keeps the two from drifting apart.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.left"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	''' <summary>
	''' Key used to look up this element's image. It is separate from Name and Id, so changing one
	''' does not change the others.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "left"
		End Get
	End Property

	''' <summary>
	''' Handles Left on an Excel application object and supports both reading and writing.
	''' </summary>
	Class action_application_left
		Inherits ElementResolverAction
		
		''' <summary>
		''' The base constructor receives the action name, the attributes, the one subject type id
		''' this action serves, and the result type id the read path produces.
		''' </summary>
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("application", attributes,  ExcelApplicationType.Id , DoubleType.Id)
		End Sub

		''' <summary>
		''' Accepts only when the previous element's result carries the application type id.
		''' accessor.prev.result is used without a check, so a preceding element with a result must
		''' already exist.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' This read/write pattern is shared by most actions below. A set passes the previous
        ''' result through unchanged, and a get replaces it with a new Double result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' isSettingValue selects the assignment path, where accessor.value holds the script's
			' right-hand side. Otherwise the property is only read.
			If accessor.isSettingValue Then
				' The script value reaches Left as a Double. Converting it to the property's type
				' is left to the late-bound assignment.
				Dim val As Double = accessor.value.DoubleVal
                ' Obj is the live object wrapped by the previous result. The Visual Basic late
                ' binder looks up Left on it at run time, so an object without that member fails
                ' here rather than at compile time.
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				' After an assignment the result stays the object itself, not the number. For
				' example, setting a window's Left to 100 leaves accessor.result pointing at the
				' window, so the script can keep working with it.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                ' The read path repeats the Obj lookup because each branch declares its own local
                ' o.
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                ' The raw Object returned by the late-bound get is handed to DoubleType.Result,
                ' which wraps it as a Double-typed script result.
                accessor.result = DoubleType.Result(v)
				' Setting resolved to True in both branches marks the element as handled, and the
				' same result is also returned to the caller.
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Supports axes for reading only.
	''' </summary>
	Class action_axis_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("axis", attributes,  ExcelAxisType.Id , DoubleType.Id)
		End Sub

		''' <summary>
		''' The check is the same as for the application, but against the axis type id. An unmatched
		''' type makes this action decline.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelAxisType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' isSettingValue is never checked here, so even when a script assigns to Left on an axis
        ''' this code only reads the current value and returns it as a Double.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim v As Object = o.Left
            accessor.result = DoubleType.Result(v)
            accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Axis titles support both reading and writing.
	''' </summary>
	Class action_axistitle_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("axistitle", attributes,  ExcelAxisTitleType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then
				Return True
			End If
			Return False
		End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' An assigned value is read through DoubleVal first, then applied to the axis title
			' through late binding.
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				' Passing the previous result through keeps the axis title as the current object
				' after the assignment.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Chart areas support both reading and writing.
	''' </summary>
	Class action_chartarea_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("chartarea", attributes,  ExcelChartAreaType.Id , DoubleType.Id)
		End Sub

		''' <summary>
		''' Accepts only when the previous result has the chart area type id, so an axis or legend
		''' result falls through to its own action.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartAreaType.Id Then
				Return True
			End If
			Return False
		End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                ' The late-bound assignment is the only side effect. If it throws, resolved stays
                ' unset and the exception leaves Execute.
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles Left on a single chart object. Chart object collections are handled separately
	''' below.
	''' </summary>
	Class action_chartobject_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("chartobject", attributes,  ExcelChartObjectType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' Reading wraps the late-bound Left as Double, and writing returns the chart object's own
        ''' result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles the chart objects collection as a subject of its own, distinct from a single chart
	''' object.
	''' </summary>
	Class action_chartobjects_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("chartobjects", attributes,  ExcelChartObjectsType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' Whether the collection object exposes a settable Left is decided only at run time by the
        ''' late binder.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Chart titles support both reading and writing.
	''' </summary>
	Class action_charttitle_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("charttitle", attributes,  ExcelChartTitleType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' The getter and setter follow the same steps as action_application_left.Execute.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Data labels support both reading and writing.
	''' </summary>
	Class action_datalabel_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("datalabel", attributes,  ExcelDataLabelType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' A script value is converted with DoubleVal before the call. Anything beyond that
        ''' conversion is handled by the late-bound assignment.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Display unit labels support both reading and writing.
	''' </summary>
	Class action_displayunitlabel_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("displayunitlabel", attributes,  ExcelDisplayUnitLabelType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' The same dual path applies, and the previous result flows through unchanged on
        ''' assignment.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Legends support both reading and writing.
	''' </summary>
	Class action_legend_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("legend", attributes,  ExcelLegendType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelLegendType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' Reading a legend's Left gives a Double result. Writing returns the legend so the chain
        ''' can continue on it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Legend entries support reading only.
	''' </summary>
	Class action_legendentry_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("legendentry", attributes,  ExcelLegendEntryType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelLegendEntryType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' There is no isSettingValue branch, so an assignment request still takes this read path
        ''' and yields the current Left as a Double instead of the legend entry.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim v As Object = o.Left
            accessor.result = DoubleType.Result(v)
            accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Legend keys support reading only, like legend entries.
	''' </summary>
	Class action_legendkey_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("legendkey", attributes,  ExcelLegendKeyType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' The value is always read and wrapped as Double, whatever isSettingValue holds.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim v As Object = o.Left
            accessor.result = DoubleType.Result(v)
            accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles a single OLE object. The collection has its own action below.
	''' </summary>
	Class action_oleobject_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("oleobject", attributes,  ExcelOLEObjectType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' This is the usual dual path, with the OLE object's result passed through after an
        ''' assignment.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles the OLE objects collection, matched by its own type id.
	''' </summary>
	Class action_oleobjects_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("oleobjects", attributes,  ExcelOLEObjectsType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' Reading and writing go through the collection object itself, never through its items.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Plot areas support both reading and writing.
	''' </summary>
	Class action_plotarea_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("plotarea", attributes,  ExcelPlotAreaType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPlotAreaType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' The previous result is reused after a set, and a new Double result is built after a get.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Ranges support reading only, and this is the single action whose result is not a Double.
	''' </summary>
	Class action_range_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("range", attributes,  ExcelRangeType.Id , ObjectType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelRangeType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' There is no setter branch, so assignments are served as reads. For a range, a request to
        ''' set Left still returns the current value rather than the range.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim v As Object = o.Left
            ' The value is wrapped with ObjectType rather than DoubleType, matching the
            ' ObjectType.Id given to the base constructor, so later elements see an Object-typed
            ' result.
            accessor.result = ObjectType.Result(v)
            accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles a single shape. Shape ranges have a separate action.
	''' </summary>
	Class action_shape_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("shape", attributes,  ExcelShapeType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelShapeType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' Writing Left on a shape to 12 sends 12.0 through DoubleVal to the late-bound setter and
        ''' leaves accessor.result as the shape.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Shape ranges support both reading and writing, matched by their own type id.
	''' </summary>
	Class action_shaperange_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("shaperange", attributes,  ExcelShapeRangeType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' Both paths act on the shape range object as a whole through late binding.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Windows are the last registered subject and support both reading and writing.
	''' </summary>
	Class action_window_left
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("window", attributes,  ExcelWindowType.Id , DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWindowType.Id Then
				Return True
			End If
			Return False
		End Function

        ''' <summary>
        ''' The same get and set steps apply. A window read wraps Left as Double, and a window write
        ''' returns the window's previous result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As Double = accessor.value.DoubleVal
                Dim o As Object = accessor.prev.result.Obj
                o.Left = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
                Dim o As Object = accessor.prev.result.Obj
                Dim v As Object = o.Left
                accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

End Class
