' Reads or writes the ShapeStyle property of an Excel shape or shape range. Two actions are
' registered, one for each subject type, and each accepts only when the previous element's result
' has its type id. Execute branches on accessor.isSettingValue. An assignment converts the
' supplied value to text and writes it to the late-bound object. A read wraps the current value in
' the Office shape-style index type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class ShapeStyleResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a1 As New action_shape_shapestyle(ResolverActionAttributes.None)
		_actions.Add(a1)
		Dim a2 As New action_shaperange_shapestyle(ResolverActionAttributes.None)
		_actions.Add(a2)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ShapeStyle"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' The shape id comes first and the shape-range id second; these match the subjects of
			' the two registered actions.
			Return (ExcelShapeType.Id + "," + ExcelShapeRangeType.Id)
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The result is the Office shape-style index type rather than an Excel type, which
			' is why cyrevan.script.office is imported.
			Return OfficeMsoShapeStyleIndexType.Id
		End Get
	End Property

	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.shapestyle"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "shapestyle"
		End Get
	End Property

#Region "Actions"

#Region "Shape.ShapeStyle"
	' Shape.ShapeStyle
	Class action_shape_shapestyle
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("shape", attributes, ExcelShapeType.Id, OfficeMsoShapeStyleIndexType.Id)
		End Sub

		''' <summary>
		''' Accepts only a single shape; a shape range goes to the second action.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelShapeType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' On assignment the accessor keeps the previous result, the shape itself, so a chain
		''' continues on the shape rather than on a style value. On a read, the result becomes the
		''' wrapped style value instead.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' accessor.value.AnyVal is converted with CStr and then passed through
				' ScriptUtils.UndoubleQuotes, so the property is assigned a String.
				Dim v As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
				Dim xlObj As Object = accessor.prev.result.Obj
				' This is a late-bound assignment, so a value the object rejects raises an error
				' at run time on this line.
				xlObj.ShapeStyle = v
				accessor.result = accessor.prev.result
				accessor.resolved = True
				Return accessor.result
			Else
				Dim xlObj As Object = accessor.prev.result.Obj
				Dim xlShapeStyle = xlObj.ShapeStyle
				' The raw late-bound value goes to OfficeMsoShapeStyleIndexType.Result with no
				' conversion in this code.
				accessor.result = OfficeMsoShapeStyleIndexType.Result(xlShapeStyle)
				accessor.resolved = True
				Return accessor.result
			End If
		End Function
	End Class
#End Region

#Region "ShapeRange.ShapeStyle"
	' ShapeRange.ShapeStyle
	Class action_shaperange_shapestyle
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, OfficeMsoShapeStyleIndexType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Same set and get logic as the shape action, with the subject narrowed to a shape range;
		''' the two bodies must be kept in step when either changes.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim v As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
				Dim xlObj As Object = accessor.prev.result.Obj
				xlObj.ShapeStyle = v
				accessor.result = accessor.prev.result
				accessor.resolved = True
				Return accessor.result
			Else
				Dim xlObj As Object = accessor.prev.result.Obj
				Dim xlShapeStyle = xlObj.ShapeStyle
				accessor.result = OfficeMsoShapeStyleIndexType.Result(xlShapeStyle)
				accessor.resolved = True
				Return accessor.result
			End If
		End Function
	End Class
#End Region

#End Region

End Class
