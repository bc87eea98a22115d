' Exposes a DragToPage property on cube-field and pivot-field subjects so scripts can read or set
' it. The class is exported through MEF as an IElementResolver, and InitializeMetadata fills the
' inherited _actions list with one action per subject type. On each access, the action whose
' CanHandle matches the previous result's type runs Execute. Execute either assigns or reads
' DragToPage on the object that result holds, then marks the accessor as resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.engine

<Export(GetType(IElementResolver))>
Public Class DragToPageResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	Protected Overrides Sub InitializeMetadata()
		' The integer 0 is passed as the ResolverActionAttributes argument, and both actions
		' receive the same value.
		Dim a1 As New action_cubefield_dragtopage(0)
		_actions.Add(a1)

		Dim a2 As New action_pivotfield_dragtopage(0)
		_actions.Add(a2)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "DragToPage"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Comma-joined list of the two subject type IDs, one for each action added in
			' InitializeMetadata. Keep this list in step with _actions when a subject type is
			' added or removed.
			Return ExcelCubeFieldType.ID & "," & ExcelPivotFieldType.ID
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return BooleanType.ID
		End Get
	End Property

	''' <summary>
	''' Shared, so the identifier can be read without an instance; TypeId returns the same string.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.dragtopage"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "dragtopage"
		End Get
	End Property

	Public Class action_cubefield_dragtopage
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("cubefield", attributes, ExcelCubeFieldType.ID, BooleanType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Matching uses the exact TypeId of the previous result: this action only accepts
			' ExcelCubeFieldType.ID, and the pivot-field action checks its own type in the same
			' way.
			If accessor.prev.result.TypeId = ExcelCubeFieldType.ID Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' The incoming Boolean value is passed through UndoubleQuotes and held as a String
				' before it is assigned to DragToPage.
				Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim result = accessor.prev.result.Obj

				result.[DragToPage] = val
				' After a write, the accessor's result stays the subject itself rather than the
				' assigned value, so the expression still refers to the cube field.
				accessor.result = accessor.prev.result

				accessor.resolved = True
			Else
				Dim result = accessor.prev.result.Obj

				Dim val = result.[DragToPage]
				' After a read, the property value is wrapped as a Boolean result, and resolved is
				' set so the access counts as handled.
				accessor.result = BooleanType.Result(val)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function
	End Class

	Public Class action_pivotfield_dragtopage
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotfield", attributes, ExcelPivotFieldType.ID, BooleanType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPivotFieldType.ID Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Same write path as the cube-field action, applied to the pivot field held by the
			' previous result.
			If accessor.isSettingValue Then
				Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim result = accessor.prev.result.Obj

				result.[DragToPage] = val
				accessor.result = accessor.prev.result

				accessor.resolved = True
			Else
				Dim result = accessor.prev.result.Obj

				Dim val = result.[DragToPage]
				' Read path: DragToPage of the pivot field becomes the new Boolean result,
				' replacing the subject.
				accessor.result = BooleanType.Result(val)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function
	End Class

End Class
