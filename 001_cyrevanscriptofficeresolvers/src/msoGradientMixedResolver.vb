' Exports a MEF resolver for msoGradientMixed, a constant on OfficeMsoGradientStyleType values
' that returns the integer -2. It is the only gradient style constant here with a negative value.
' The Id is the gradient style id plus the lowercase name, and ImageKeys uses the shared constant
' key.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoGradientMixedResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' The single action carries both the Private and Constant flags, as in every constant
		' resolver.
		_actions.Add(New action_noparam(ResolverActionAttributes.Private Or ResolverActionAttributes.Constant))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoGradientMixed"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoGradientStyleType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msogradientstyle.msogradientmixed"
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
			' These subject and result ids mirror SubjectTypeIds and ResultTypeIds; they must be
			' changed together.
			MyBase.New("noparam", attributes, OfficeMsoGradientStyleType.Id, IntegerType.Id)
		End Sub

		''' <summary>
		''' Returns False as soon as the accessor has any parameters, so only the bare constant name
		''' resolves here.
		''' </summary>
		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Yields -2, the same value as msoHorizontalAnchorMixed, so the two constants cannot
			' be told apart by their integer alone. The result is stored before resolved is set.
			accessor.result = IntegerType.Result(-2)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
