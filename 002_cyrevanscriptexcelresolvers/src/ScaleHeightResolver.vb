' Provides a ScaleHeight element for Excel shapes and shape ranges. InitializeMetadata registers
' one action per subject, and each declares the same three parameters in this order: Factor,
' RelativeToOriginalSize and Scale. At run time, an action accepts a step only when the previous
' result has that action's type id. It then calls ScaleHeight on that object with two or three
' parsed arguments, depending on how many the script supplied.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class ScaleHeightResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_shape_scaleheight = New action_shape_scaleheight(0)
		' The order of registration here fixes the positions used in Execute: Factor is param1,
		' RelativeToOriginalSize is param2 and Scale is param3.
		Dim element_parameter1 = New ElementResolverParameter("Factor", DoubleType.Id, False)
		action_shape_scaleheight.Add(element_parameter1)
		' RelativeToOriginalSize is typed with the Office tri-state type id from the
		' cyrevan.script.office import, while Scale uses the plain object type id.
		Dim element_parameter2 = New ElementResolverParameter("RelativeToOriginalSize", OfficeMsoTriStateType.Id, False)
		action_shape_scaleheight.Add(element_parameter2)
		Dim element_parameter3 = New ElementResolverParameter("Scale", ObjectType.Id, False)
		action_shape_scaleheight.Add(element_parameter3)
		_actions.Add(action_shape_scaleheight)

		' The shape range action gets its own parameter objects, with the suffix _2, rather than
		' sharing the instances of the first action.
		Dim action_shaperange_scaleheight = New action_shaperange_scaleheight(0)
		Dim element_parameter1_2 = New ElementResolverParameter("Factor", DoubleType.Id, False)
		action_shaperange_scaleheight.Add(element_parameter1_2)
		Dim element_parameter2_2 = New ElementResolverParameter("RelativeToOriginalSize", OfficeMsoTriStateType.Id, False)
		action_shaperange_scaleheight.Add(element_parameter2_2)
		Dim element_parameter3_2 = New ElementResolverParameter("Scale", ObjectType.Id, False)
		action_shaperange_scaleheight.Add(element_parameter3_2)
		_actions.Add(action_shaperange_scaleheight)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "ScaleHeight"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Two subject ids joined by one comma, in the same order as the actions are
			' registered.
			Return ExcelShapeType.Id + "," + ExcelShapeRangeType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return EmptyType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.scaleheight"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "scaleheight"
		End Get
	End Property

	Public Class action_shape_scaleheight
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = ExcelShapeType.Id Then
				Return True
			End If
			Return False

		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Worked example: a call with a factor and a tri-state value reaches this branch and
			' invokes ScaleHeight(factor, relative). Adding a third argument moves the call to the
			' next branch, which also passes Scale. With zero or one argument, neither branch runs
			' and accessor.result is returned without resolved being set.
			If accessor.Has2Params Then
				Dim elementObject = accessor.prev.result.Obj
				Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				elementObject.ScaleHeight(param1, param2)
				' After scaling, the step keeps the shape as its result, so further members can be
				' applied to the same shape.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has3Params Then
				Dim elementObject = accessor.prev.result.Obj
				Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				elementObject.ScaleHeight(param1, param2, param3)
				accessor.result = accessor.prev.result
				accessor.resolved = True
			End If
			Return accessor.result

		End Function

	End Class

	Public Class action_shaperange_scaleheight
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' Shapes and shape ranges are told apart only by this exact id test; the Execute body
			' below matches the shape action's.
			If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
				Return True
			End If
			Return False

		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.Has2Params Then
				Dim elementObject = accessor.prev.result.Obj
				Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				elementObject.ScaleHeight(param1, param2)
				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has3Params Then
				Dim elementObject = accessor.prev.result.Obj
				Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				elementObject.ScaleHeight(param1, param2, param3)
				accessor.result = accessor.prev.result
				accessor.resolved = True
			End If
			Return accessor.result

		End Function

	End Class

End Class
