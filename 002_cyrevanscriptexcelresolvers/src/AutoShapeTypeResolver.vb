' Maps the AutoShapeType property of Excel shapes and shape ranges to an Office auto-shape-type
' element for the script engine, and is exported through MEF as an IElementResolver.
' InitializeMetadata registers two actions, one per subject type. When resolving, the engine can
' pick whichever action's CanHandle matches the previous result. Both actions share the same
' logic: set mode writes the property late-bound and returns the subject, while get mode reads it
' and wraps it in an OfficeMsoAutoShapeTypeType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


<Export(GetType(IElementResolver))>
Public Class AutoShapeTypeResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' Two actions are kept because each one declares and checks exactly one subject type id.
		Dim action_shape_autoshapetype = New action_shape_autoshapetype(0)
		_actions.Add(action_shape_autoshapetype)
		Dim action_shaperange_autoshapetype = New action_shaperange_autoshapetype(0)
		_actions.Add(action_shaperange_autoshapetype)

	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoShapeType"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' The subject ids are joined with a comma, so this one resolver advertises both shapes
			' and shape ranges.
			Return ExcelShapeType.Id & "," &
			ExcelShapeRangeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.autoshapetype"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "autoshapetype"
		End Get
	End Property

	Public Class action_shape_autoshapetype
		Inherits ElementResolverAction


		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("shape", attributes, ExcelShapeType.Id, OfficeMsoAutoShapeTypeType.Id)

		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only a plain shape passes here; a shape range is left to the second action below.
			If accessor.prev.result.TypeId = ExcelShapeType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				' AnyVal is used instead of a typed accessor, so whatever the script supplied is
				' unquoted and handed to the late-bound property as a String.
				Dim objvalue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

				Dim subject As Object = accessor.prev.result.Obj
				subject.AutoShapeType = objvalue

				accessor.result = accessor.prev.result
				accessor.resolved = True

			Else
				Dim subject As Object = accessor.prev.result.Obj
				Dim value As Object = subject.AutoShapeType
				' The raw value read from the shape is wrapped so that later steps see it as the
				' Office auto-shape-type element type.
				accessor.result = OfficeMsoAutoShapeTypeType.Result(value)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Public Class action_shaperange_autoshapetype
		Inherits ElementResolverAction


		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, OfficeMsoAutoShapeTypeType.Id)

		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' This mirrors the shape check for range subjects, and keeps the two actions from
			' overlapping.
			If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				Dim objvalue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

				Dim subject As Object = accessor.prev.result.Obj
				' The assignment is late-bound on Object, so conversion and any failure occur only
				' when the property is actually set on the range.
				subject.AutoShapeType = objvalue

				accessor.result = accessor.prev.result
				accessor.resolved = True

			Else
				Dim subject As Object = accessor.prev.result.Obj
				Dim value As Object = subject.AutoShapeType
				accessor.result = OfficeMsoAutoShapeTypeType.Result(value)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

End Class
