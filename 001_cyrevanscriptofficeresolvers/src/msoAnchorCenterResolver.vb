' Exports, through MEF, a resolver for the constant msoAnchorCenter. Read from a value typed
' OfficeMsoHorizontalAnchorType, it yields an IntegerType result of 2. Its Id extends the parent
' type's id with the lowercase constant name. ImageKeys uses the shared key constant rather than
' its own name.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoAnchorCenterResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' Combines the Private and Constant flags on the only action; the type resolvers register
		' theirs with no flags.
		_actions.Add(New action_noparam(ResolverActionAttributes.Private Or ResolverActionAttributes.Constant))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoAnchorCenter"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoHorizontalAnchorType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msohorizontalanchor.msoanchorcenter"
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
			' Subject and result type ids here must stay equal to SubjectTypeIds and ResultTypeIds
			' above, or the action and its resolver would disagree.
			MyBase.New("noparam", attributes, OfficeMsoHorizontalAnchorType.Id, IntegerType.Id)
		End Sub

		''' <summary>
		''' Only an argument-free reference is accepted, so msoAnchorCenter(1) is declined by this
		''' action.
		''' </summary>
		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' The value 2 is also returned by msoGradientVertical and msoHyperlinkInlineShape, so
			' the integer alone does not show which constant produced it.
			accessor.result = IntegerType.Result(2)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
