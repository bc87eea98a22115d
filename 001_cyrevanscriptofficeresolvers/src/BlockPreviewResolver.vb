' Lets scripts read the BlockPreview setting of a server policy object as a Boolean. One action is
' registered, and it only reads.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class BlockPreviewResolver

	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_serverpolicy_blockpreview As New action_serverpolicy_blockpreview(0)
		Me._actions.Add(action_serverpolicy_blockpreview)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "BlockPreview"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' A single id with no comma list, because only one action is registered.
			Return OfficeServerPolicyType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.blockpreview"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "blockpreview"
		End Get
	End Property



	''' <summary>
	''' Matches only when the previous step produced an object typed with the server policy id.
	''' </summary>
	Public Class action_serverpolicy_blockpreview
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("serverpolicy", attributes, OfficeServerPolicyType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = OfficeServerPolicyType.Id Then
				Return True
			End If

			Return False
		End Function

		''' <summary>
		''' Execute never checks isSettingValue, so every call reads the property, including during
		''' an assignment. The read is late-bound, and an object without BlockPreview fails at
		''' runtime.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			Dim result As Object = accessor.prev.result.Obj
			Dim value As Object = result.BlockPreview
			' The raw value is wrapped under BooleanType and also stored on the accessor, so the
			' caller and the accessor hold the same result.
			accessor.result = BooleanType.Result(value)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class


End Class
