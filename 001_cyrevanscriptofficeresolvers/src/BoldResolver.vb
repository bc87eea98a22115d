' Gets or sets the Bold state of a Font2 object through a single action. Reads are reported as a
' tri-state result, and writes return the font object itself.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class BoldResolver

	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_font2_bold As New action_font2_bold(0)
		Me._actions.Add(action_font2_bold)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Bold"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeFont2Type.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' The result id is tri-state, not Boolean, which is why the write path below does not
			' use the Boolean form of the value.
			Return OfficeMsoTriStateType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.bold"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "bold"
		End Get
	End Property



	Public Class action_font2_bold
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTriStateType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			' On assignment the action writes Bold and yields the font itself; otherwise it reads
			' Bold and yields it wrapped as a tri-state result.
			If accessor.isSettingValue Then


				' Takes AnyVal with quotes stripped, matching the tri-state result type. The text
				' is handed to the late-bound assignment, which leaves any conversion to the
				' runtime binder.
				Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				Dim result As Object = accessor.prev.result.Obj
				result.Bold = value
				' The expression's value stays the font object, not the value that was assigned.
				accessor.result = accessor.prev.result
				accessor.resolved = True

			Else

				Dim result1 As Object = accessor.prev.result.Obj
				Dim value As Object = result1.Bold
				' Wrapping under OfficeMsoTriStateType gives later steps the result id this
				' resolver declares.
				accessor.result = OfficeMsoTriStateType.Result(value)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function

	End Class


End Class
