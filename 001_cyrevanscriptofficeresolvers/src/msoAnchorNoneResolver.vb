Imports cyrevan.script.common

''' <summary>
''' This is the MEF export that makes the resolver discoverable.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoAnchorNoneResolver
	Inherits AbstractOfficeResolver

	''' <summary>
	''' Registers the only action this resolver offers, with its flags combined by Or; its subject
	''' and result type ids match SubjectTypeIds and ResultTypeIds below.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.Private Or ResolverActionAttributes.Constant))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoAnchorNone"
		End Get
	End Property

	''' <summary>
	''' The resolved value is an integer, matching what action_noparam.Execute stores.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Applies to the horizontal-anchor type, the same id the action receives as its subject.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoHorizontalAnchorType.Id
		End Get
	End Property

	''' <summary>
	''' Shared, so the id can be read without an instance; TypeId returns this same string.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msohorizontalanchor.msoanchornone"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Uses the same subject and result type ids as the outer resolver, so changing one
			' side needs the same change on the other.
			MyBase.New("noparam", attributes, OfficeMsoHorizontalAnchorType.Id, IntegerType.Id)
		End Sub

		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Access with no arguments is the only form accepted.
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' The value is 1 for msoAnchorNone. Even a "None" constant resolves to a non-zero
			' integer here.
			accessor.result = IntegerType.Result(1)
			' The result is kept on the accessor and also returned, so callers can read it from
			' either place.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
