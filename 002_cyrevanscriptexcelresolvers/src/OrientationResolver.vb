' Lets a script read or assign the Orientation member on fifteen kinds of Excel objects, including
' ranges, chart titles, pivot fields and text frames, through one resolver that is exported for
' MEF composition as an IElementResolver. InitializeMetadata fills the inherited _actions list
' with one nested action per receiver type. Each action's CanHandle compares the type id of the
' previous link's result with its own receiver type. Its Execute then either writes the script
' value into the wrapped object's Orientation or reads that member back and wraps it in a typed
' result. SubjectTypeIds and ResultTypeIds list the same receiver and result types as the actions,
' so the three must be changed together.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
 
''' <summary>
''' This class resolves "orientation" property in Excel exclusively. It doesn't resolve similar 
   ''' properties such as "horizontalalignment", "verticalalignment" etc.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class OrientationResolver
	Inherits AbstractExcelResolver	
	
	''' <summary>
	''' Registers one action per receiver type in the inherited _actions list, building each with
	''' Nothing as its attributes. To support a new receiver, add its action here and add its type
	''' id to SubjectTypeIds. If its read result uses a new type, add that to ResultTypeIds as well.
	''' Otherwise the types this resolver lists will not match the actions it actually holds.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_axistitle_orientation As New action_axistitle_orientation(Nothing)
		_actions.Add(action_axistitle_orientation)
		Dim action_cellformat_orientation As New action_cellformat_orientation(Nothing)
		_actions.Add(action_cellformat_orientation)
		Dim action_charttitle_orientation As New action_charttitle_orientation(Nothing)
		_actions.Add(action_charttitle_orientation)
		Dim action_cubefield_orientation As New action_cubefield_orientation(Nothing)
		_actions.Add(action_cubefield_orientation)
		Dim action_datalabel_orientation As New action_datalabel_orientation(Nothing)
		_actions.Add(action_datalabel_orientation)
		Dim action_datalabels_orientation As New action_datalabels_orientation(Nothing)
		_actions.Add(action_datalabels_orientation)
		Dim action_displayunitlabel_orientation As New action_displayunitlabel_orientation(Nothing)
		_actions.Add(action_displayunitlabel_orientation)
		Dim action_pagesetup_orientation As New action_pagesetup_orientation(Nothing)
		_actions.Add(action_pagesetup_orientation)
		Dim action_pivotfield_orientation As New action_pivotfield_orientation(Nothing)
		_actions.Add(action_pivotfield_orientation)
		Dim action_range_orientation As New action_range_orientation(Nothing)
		_actions.Add(action_range_orientation)
		Dim action_sort_orientation As New action_sort_orientation(Nothing)
		_actions.Add(action_sort_orientation)
		Dim action_style_orientation As New action_style_orientation(Nothing)
		_actions.Add(action_style_orientation)
		Dim action_textframe_orientation As New action_textframe_orientation(Nothing)
		_actions.Add(action_textframe_orientation)
		Dim action_textframe2_orientation As New action_textframe2_orientation(Nothing)
		_actions.Add(action_textframe2_orientation)
		Dim action_ticklabels_orientation As New action_ticklabels_orientation(Nothing)
		_actions.Add(action_ticklabels_orientation)
	End Sub 
	
	''' <summary>
	''' Display name of the resolver, written with a capital letter, unlike the lower-case Id
	''' ("excel.orientation") and ImageKeys ("orientation") values further down.
	''' </summary>
	Public Overrides ReadOnly Property Name As String
		Get
			Return "Orientation"
		End Get
	End Property
	'ShowInIDE: true
	'Syntax: <<axis-title-object>>.Orientation
	'TargetType: AxisTitle
	'Return: System.Object
	'Arguments: none
	Public Class action_axistitle_orientation
		Inherits ElementResolverAction		
           
           ''' <summary>
           ''' The base constructor receives a key for the action, the attributes, the receiver type
           ''' id and the result type id. ExcelAxisTitleType.Id matches the id tested in CanHandle,
           ''' and ObjectType.Id matches the wrapper used when Execute reads the value.
           ''' </summary>
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, ObjectType.Id) 
           End Sub		
		
		''' <summary>
		''' Claims the access only when the previous link's result carries the AxisTitle type id.
		''' The resolver, scope and context arguments are ignored, and accessor.prev and its result
		''' must be set or this comparison throws. Example: if the receiver resolved to
		''' ExcelAxisTitleType.Id, this returns true; if it resolved to ExcelRangeType.Id, it
		''' returns false and action_range_orientation matches instead.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		''' <summary>
		''' Handles both directions of the member access, chosen by accessor.isSettingValue. Each
		''' branch sets accessor.result, marks the accessor resolved and returns that same result
		''' object.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			' True for an assignment to the member and false for a plain read.
			If (accessor.isSettingValue) Then 
				' AnyVal of the script value goes through ScriptUtils.UndoubleQuotes and is held
				' as a String. The Orientation member therefore receives text, whatever result
				' type is declared for reads.
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				' After a write, the result stays the receiver rather than the written value. The
				' next link of the chain still sees ExcelAxisTitleType.Id, not ObjectType.Id.
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				' A read takes the current Orientation straight from the object held in the
				' previous result's Obj.
				Dim ret = accessor.prev.result.Obj.Orientation
				' ObjectType.Result tags the raw value with the generic object type id, matching
				' the result type given to the constructor. Later links therefore resolve members
				' against ObjectType, not an Excel-specific orientation type.
				accessor.result = ObjectType.Result(ret)
				accessor.resolved = true
			End If 
			' The caller gets the same object that was just stored in accessor.result, so reading
			' the return value or the accessor gives the same answer.
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<cell-format-object>>.Orientation
	'TargetType: CellFormat
	'Return: System.Object
	'Arguments: none
	Public Class action_cellformat_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' Receiver is a CellFormat and reads use the generic ObjectType. CanHandle and
               ' Execute follow the AxisTitle action exactly, with only the tested type id
               ' changed.
               MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ObjectType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				accessor.result = ObjectType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<chart-title-object>>.Orientation
	'TargetType: ChartTitle
	'Return: System.Object
	'Arguments: none
	Public Class action_charttitle_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' Receiver is a ChartTitle with an ObjectType result. Its body is identical to the
               ' AxisTitle action apart from the tested type id.
               MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, ObjectType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				accessor.result = ObjectType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<cube-field-object>>.Orientation
	'TargetType: CubeField
	'Return: XlPivotFieldOrientation class
	'Arguments: none
	Public Class action_cubefield_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' Reads on a CubeField are typed as ExcelXlPivotFieldOrientationType rather than
               ' ObjectType. action_pivotfield_orientation declares the same result type, so both
               ' share one entry in ResultTypeIds.
               MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, ExcelXlPivotFieldOrientationType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				' Writes still assign the undoubled String, even though reads are typed as a pivot
				' field orientation. The value is not mapped to that type here.
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				' Wraps the read value with ExcelXlPivotFieldOrientationType.Result, the result id
				' passed to the constructor. Following links resolve members of that type instead
				' of the generic object type.
				accessor.result = ExcelXlPivotFieldOrientationType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<data-label-object>>.Orientation
	'TargetType: DataLabel
	'Return: System.Object
	'Arguments: none
	Public Class action_datalabel_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' Receiver is a single DataLabel, read into ObjectType. The plural DataLabels
               ' collection has its own action and type id below.
               MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, ObjectType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				accessor.result = ObjectType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<data-labels-object>>.Orientation
	'TargetType: DataLabels
	'Return: System.Object
	'Arguments: none
	Public Class action_datalabels_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' Receiver is the DataLabels collection, read into ObjectType. CanHandle tests
               ' ExcelDataLabelsType.Id, which is a separate id from the singular DataLabel
               ' action's.
               MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, ObjectType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				accessor.result = ObjectType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<display-unit-object>>.Orientation
	'TargetType: DisplayUnitLabel
	'Return: System.Object
	'Arguments: none
	Public Class action_displayunitlabel_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' Receiver is a DisplayUnitLabel, read into ObjectType, with the same get and set
               ' steps as the AxisTitle action.
               MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, ObjectType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				accessor.result = ObjectType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<page-setup-object>>.Orientation
	'TargetType: PageSetup
	'Return: XlPageOrientation class
	'Arguments: none
	Public Class action_pagesetup_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' PageSetup reads are typed as ExcelXlPageOrientationType. This is the only action
               ' that uses that result type.
               MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelXlPageOrientationType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				' Tags the read value with ExcelXlPageOrientationType so later links see that id.
				' A write in the branch above returns the PageSetup receiver instead.
				accessor.result = ExcelXlPageOrientationType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<pivot-field-object>>.Orientation
	'TargetType: PivotField
	'Return: XlPivotFieldOrientation class
	'Arguments: none
	Public Class action_pivotfield_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' PivotField shares ExcelXlPivotFieldOrientationType with the CubeField action.
               ' Only the receiver id tested in CanHandle separates the two.
               MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelXlPivotFieldOrientationType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				' Same wrapper as the CubeField read, so results from both receivers carry the
				' same type id.
				accessor.result = ExcelXlPivotFieldOrientationType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<range-object>>.Orientation
	'TargetType: Range
	'Return: System.Object
	'Arguments: none
	Public Class action_range_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' Receiver is a Range, read into the generic ObjectType rather than an orientation
               ' type, like CellFormat.
               MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelRangeType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				accessor.result = ObjectType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<sort-object>>.Orientation
	'TargetType: Sort
	'Return: XlSortOrientation class
	'Arguments: none
	Public Class action_sort_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' Sort reads are typed as ExcelXlSortOrientationType. This is the only action that
               ' returns that result type.
               MyBase.New("sort", attributes, ExcelSortType.Id, ExcelXlSortOrientationType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelSortType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				' Wraps the read value with ExcelXlSortOrientationType.Result, matching the
				' constructor's result id.
				accessor.result = ExcelXlSortOrientationType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<style-object>>.Orientation
	'TargetType: Style
	'Return: XlOrientation class
	'Arguments: none
	Public Class action_style_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' Style reads are typed as ExcelXlOrientationType. Range and CellFormat, by
               ' contrast, read into ObjectType.
               MyBase.New("style", attributes, ExcelStyleType.Id, ExcelXlOrientationType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelStyleType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				' Tags the Style read with ExcelXlOrientationType, the only action that uses this
				' result id.
				accessor.result = ExcelXlOrientationType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<textframe-object>>.Orientation
	'TargetType: TextFrame
	'Return: MsoTextOrientation class
	'Arguments: none
	Public Class action_textframe_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' TextFrame reads are typed as OfficeMsoTextOrientationType, taken from the
               ' cyrevan.script.office import. It is the only result type in this resolver that
               ' does not start with Excel.
               MyBase.New("textframe", attributes, ExcelTextFrameType.Id, OfficeMsoTextOrientationType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelTextFrameType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				' Wraps the TextFrame read with OfficeMsoTextOrientationType.Result. TextFrame2
				' uses the same wrapper below.
				accessor.result = OfficeMsoTextOrientationType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<textframe2-object>>.Orientation
	'TargetType: TextFrame2
	'Return: MsoTextOrientation class
	'Arguments: none
	Public Class action_textframe2_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' TextFrame2 is a separate receiver type from TextFrame, with its own id tested in
               ' CanHandle. It still reads into the same OfficeMsoTextOrientationType.
               MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, OfficeMsoTextOrientationType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				' Same wrapper as the TextFrame read, so both text frame receivers yield results
				' with one type id.
				accessor.result = OfficeMsoTextOrientationType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
	
	'ShowInIDE: true
	'Syntax: <<tick-labels-object>>.Orientation
	'TargetType: TickLabels
	'Return: XlTickLabelOrientation class
	'Arguments: none
	Public Class action_ticklabels_orientation
		Inherits ElementResolverAction		
           
           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' TickLabels reads are typed as ExcelXlTickLabelOrientationType. It is the last of
               ' the fifteen actions registered in InitializeMetadata.
               MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, ExcelXlTickLabelOrientationType.Id) 
           End Sub		
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, 
			ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then
				Return true
			End If 
			Return false
		End Function 
		
		Public Overrides Function Execute(ByVal resolver as IElementResolver, 
			ByVal scope As Scope, 
			ByVal context as ElementContext, 
			ByVal accessor as ElementAccessor) As Object
			If (accessor.isSettingValue) Then 
				Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				accessor.prev.result.Obj.Orientation = v 
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim ret = accessor.prev.result.Obj.Orientation
				' Tags the TickLabels read with ExcelXlTickLabelOrientationType, matching the
				' constructor's result id.
				accessor.result = ExcelXlTickLabelOrientationType.Result(ret)
				accessor.resolved = true
			End If 
			Return accessor.result
		End Function 
	
	End Class
		
	''' <summary>
	''' Comma-joined list of the fifteen receiver type ids, in the same order the actions are added
	''' in InitializeMetadata. Each entry is the id one action's CanHandle tests, so adding or
	''' removing an action means editing this string.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelAxisTitleType.Id & "," & ExcelCellFormatType.Id & "," & ExcelChartTitleType.Id & "," & ExcelCubeFieldType.Id & "," & ExcelDataLabelType.Id & "," & ExcelDataLabelsType.Id & "," & ExcelDisplayUnitLabelType.Id & "," & ExcelPageSetupType.Id & "," & ExcelPivotFieldType.Id & "," & ExcelRangeType.Id & "," & ExcelSortType.Id & "," & ExcelStyleType.Id & "," & ExcelTextFrameType.Id & "," & ExcelTextFrame2Type.Id & "," & ExcelTickLabelsType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' Comma-joined list of the seven distinct result type ids the actions declare.
			' ObjectType covers seven actions, the pivot field and Mso text types cover two each,
			' and page, sort, XlOrientation and tick label types cover one each, making fifteen.
			Return ObjectType.Id & "," & ExcelXlPivotFieldOrientationType.Id & "," & ExcelXlPageOrientationType.Id & "," & ExcelXlSortOrientationType.Id & "," & ExcelXlOrientationType.Id & "," & OfficeMsoTextOrientationType.Id & "," & ExcelXlTickLabelOrientationType.Id
		End Get
	End Property
    
    ''' <summary>
    ''' Shared, so the resolver's id can be read without an instance. TypeId returns this same
    ''' value.
    ''' </summary>
    Shared Public ReadOnly Property Id As String 
	    Get
		    Return "excel.orientation"
	    End Get
    End Property 

    ''' <summary>
    ''' Returns the shared Id, so the type id of an instance always matches the shared one.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId as String
	    Get 
		    Return Id
	    End Get 
    End Property 

       ''' <summary>
       ''' Lower-case key, spelled differently from the capitalised Name property above.
       ''' </summary>
       Public Overrides ReadOnly Property ImageKeys As String
	    Get 
		    Return "orientation"
	    End Get 
    End Property 
	
End Class
