' Exports a MEF resolver for msoHorizontalAnchorMixed, an integer constant reached from a value
' typed OfficeMsoHorizontalAnchorType. It yields -2. Its Id appends the lowercase constant name to
' office.msohorizontalanchor. Together with msoAnchorCenter, it is one of the two horizontal
' anchor constants in these resolvers.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoHorizontalAnchorMixedResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' Marks the single action both Private and Constant, unlike the parent MsoHorizontalAnchor
		' resolver, which registers its action with no flags.
		_actions.Add(New action_noparam(ResolverActionAttributes.Private Or ResolverActionAttributes.Constant))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoHorizontalAnchorMixed"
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
			Return "office.msohorizontalanchor.msohorizontalanchormixed"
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
			' These ids must equal SubjectTypeIds and ResultTypeIds of the outer class, since both
			' state the same subject and result types.
			MyBase.New("noparam", attributes, OfficeMsoHorizontalAnchorType.Id, IntegerType.Id)
		End Sub

		''' <summary>
		''' Only a reference with zero parameters is accepted; any argument makes the action return
		''' False.
		''' </summary>
		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Returns -2, the same integer msoGradientMixed returns, though the subject types
			' differ. The result is stored, then resolved is set, and the stored object is
			' returned.
			accessor.result = IntegerType.Result(-2)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
