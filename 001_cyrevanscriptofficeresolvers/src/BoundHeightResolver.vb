' Lets scripts read the BoundHeight of a TextRange2 object as a Double through a single action.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class BoundHeightResolver

	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_textrange2_boundheight As New action_textrange2_boundheight(0)
		Me._actions.Add(action_textrange2_boundheight)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "BoundHeight"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeTextRange2Type.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return DoubleType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.boundheight"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "boundheight"
		End Get
	End Property



	Public Class action_textrange2_boundheight
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

			' Only a previous result typed with the TextRange2 id is accepted; BoundLeftResolver
			' matches the same id for a different member.
			If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
				Return True
			End If

			Return False
		End Function

		''' <summary>
		''' Execute has no write branch: every call does a late-bound read. An object without
		''' BoundHeight fails at runtime.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			Dim result As Object = accessor.prev.result.Obj
			Dim value As Object = result.BoundHeight
			' Wrapping under DoubleType gives later steps the declared result id, and the accessor
			' is marked resolved before it is returned.
			accessor.result = DoubleType.Result(value)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class


End Class
