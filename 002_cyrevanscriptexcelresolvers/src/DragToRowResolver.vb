' Gives cube-field and pivot-field subjects a DragToRow property that scripts can get or set. The
' resolver is exported via MEF, and InitializeMetadata registers two actions in the inherited
' _actions list. Each action claims an access only when the previous result's TypeId equals its
' own subject type. Execute then works on the object stored in that result: on a set it assigns
' DragToRow and keeps the subject as the result, and on a get it returns the property wrapped as a
' Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.engine

<Export(GetType(IElementResolver))>
Public Class DragToRowResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	Protected Overrides Sub InitializeMetadata()
		' Both actions are built with 0 as their ResolverActionAttributes and appended in order:
		' cube field first, then pivot field.
		Dim a1 As New action_cubefield_dragtorow(0)
		_actions.Add(a1)

		Dim a2 As New action_pivotfield_dragtorow(0)
		_actions.Add(a2)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "DragToRow"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' The two IDs joined by a comma mirror the two actions registered above.
			Return ExcelCubeFieldType.ID & "," & ExcelPivotFieldType.ID
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return BooleanType.ID
		End Get
	End Property

	''' <summary>
	''' Shared identifier string; the TypeId override below simply returns it.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.dragtorow"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "dragtorow"
		End Get
	End Property

	Public Class action_cubefield_dragtorow
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("cubefield", attributes, ExcelCubeFieldType.ID, BooleanType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only results typed exactly as ExcelCubeFieldType.ID are claimed by this action.
			If accessor.prev.result.TypeId = ExcelCubeFieldType.ID Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' The value arrives through BooleanVal and is passed through UndoubleQuotes into a
				' String before the assignment.
				Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim result = accessor.prev.result.Obj

				result.[DragToRow] = val
				' Returning the previous result keeps the cube field as the value of the
				' expression after the assignment.
				accessor.result = accessor.prev.result

				accessor.resolved = True
			Else
				Dim result = accessor.prev.result.Obj

				Dim val = result.[DragToRow]
				' The current DragToRow is wrapped with BooleanType.Result so the engine sees a
				' Boolean-typed value.
				accessor.result = BooleanType.Result(val)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function
	End Class

	Public Class action_pivotfield_dragtorow
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotfield", attributes, ExcelPivotFieldType.ID, BooleanType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Pivot-field counterpart of the check above, using ExcelPivotFieldType.ID.
			If accessor.prev.result.TypeId = ExcelPivotFieldType.ID Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim result = accessor.prev.result.Obj

				' Writes DragToRow on the pivot field and, as in the cube-field action, keeps the
				' pivot field as the result.
				result.[DragToRow] = val
				accessor.result = accessor.prev.result

				accessor.resolved = True
			Else
				Dim result = accessor.prev.result.Obj

				Dim val = result.[DragToRow]
				accessor.result = BooleanType.Result(val)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function
	End Class

End Class
