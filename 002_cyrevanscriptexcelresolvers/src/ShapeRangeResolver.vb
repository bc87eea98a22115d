' Resolves the ShapeRange member for four Excel subject types: a single chart object, a
' chart-object collection, a single OLE object and an OLE-object collection. The MEF Export
' attribute lets a composition container find the class as an IElementResolver. InitializeMetadata
' registers one action for each subject type, and SubjectTypeIds lists the same four ids. Each
' action's CanHandle tests the type of the previous element's result. Its Execute then reads
' ShapeRange from that result's underlying object by late binding, wraps the value as a
' shape-range result and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ShapeRangeResolver
	Inherits AbstractExcelCollectionResolver

	''' <summary>
	''' Every action is built with ResolverActionAttributes.None. A subject id added to
	''' SubjectTypeIds also needs a matching action here, because each CanHandle accepts only its
	''' own subject type.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a1 As New action_chartobject_shaperange(ResolverActionAttributes.None)
		_actions.Add(a1)
		Dim a2 As New action_chartobjects_shaperange(ResolverActionAttributes.None)
		_actions.Add(a2)
		Dim a3 As New action_oleobject_shaperange(ResolverActionAttributes.None)
		_actions.Add(a3)
		Dim a4 As New action_oleobjects_shaperange(ResolverActionAttributes.None)
		_actions.Add(a4)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ShapeRange"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' The four ids are joined by bare commas in the same order as the actions are
			' registered, and they are exactly the ids the four CanHandle methods test.
			Return (ExcelChartObjectType.Id + "," + ExcelChartObjectsType.Id + "," + ExcelOLEObjectType.Id + "," + ExcelOLEObjectsType.Id)
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelShapeRangeType.Id
		End Get
	End Property

	''' <summary>
	''' Shadows hides the base class's Id behind this resolver's own key. TypeId returns the same
	''' value, so the shared view and the instance view give one string.
	''' </summary>
	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.shaperange"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "shaperange"
		End Get
	End Property

#Region "Actions"

#Region "ChartObject.ShapeRange"
	' ChartObject.ShapeRange
	Class action_chartobject_shaperange
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			' Passes a key string, the attributes, the subject type id this action accepts and the
			' result type id it produces.
			MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ExcelShapeRangeType.Id)
		End Sub

		''' <summary>
		''' Matches on the previous element's result type only. accessor.prev and its result are
		''' dereferenced with no check, so both must be set before this is called.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlObj is typed Object, so the ShapeRange lookup on the next line is late-bound. A
			' subject without that member fails at run time here, not at compile time.
			Dim xlObj As Object = accessor.prev.result.Obj
			Dim xlShapeRange = xlObj.ShapeRange
			' The wrapped result is stored on the accessor as well as returned. Setting resolved
			' records that this step produced a value.
			accessor.result = ExcelShapeRangeType.Result(xlShapeRange)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
#End Region

#Region "ChartObjects.ShapeRange"
	' ChartObjects.ShapeRange
	Class action_chartobjects_shaperange
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, ExcelShapeRangeType.Id)
		End Sub

		''' <summary>
		''' Accepts only a chart-object collection; a single chart object goes to the previous
		''' action instead.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' The body is the same late-bound read as the chart-object action. Only the accepted
		''' subject type differs, so a change to one body likely belongs in all four.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim xlObj As Object = accessor.prev.result.Obj
			Dim xlShapeRange = xlObj.ShapeRange
			accessor.result = ExcelShapeRangeType.Result(xlShapeRange)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
#End Region

#Region "OLEObject.ShapeRange"
	' OLEObject.ShapeRange
	Class action_oleobject_shaperange
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ExcelShapeRangeType.Id)
		End Sub

		''' <summary>
		''' Accepts only a single OLE object; its collection form is handled by the next action.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim xlObj As Object = accessor.prev.result.Obj
			Dim xlShapeRange = xlObj.ShapeRange
			accessor.result = ExcelShapeRangeType.Result(xlShapeRange)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
#End Region

#Region "OLEObjects.ShapeRange"
	' OLEObjects.ShapeRange
	Class action_oleobjects_shaperange
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ExcelShapeRangeType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' The body is the same as the other three actions: it reads ShapeRange, wraps it, stores
		''' it and marks the accessor resolved.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim xlObj As Object = accessor.prev.result.Obj
			Dim xlShapeRange = xlObj.ShapeRange
			accessor.result = ExcelShapeRangeType.Result(xlShapeRange)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
#End Region

#End Region

End Class
