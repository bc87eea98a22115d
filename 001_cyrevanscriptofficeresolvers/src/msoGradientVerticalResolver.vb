' Exports, through MEF, a resolver for the constant msoGradientVertical. It is read from an
' OfficeMsoGradientStyleType value and yields the integer 2. Its Id is office.msogradientstyle
' plus the lowercase constant name. The layout is the same as the other gradient constants, with
' one argument-free action marked Private and Constant.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoGradientVerticalResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' Registers one action with Private and Constant combined by a bitwise Or.
		_actions.Add(New action_noparam(ResolverActionAttributes.Private Or ResolverActionAttributes.Constant))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoGradientVertical"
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
			Return "office.msogradientstyle.msogradientvertical"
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
			' Subject OfficeMsoGradientStyleType and result IntegerType repeat the outer
			' SubjectTypeIds and ResultTypeIds; keep them aligned.
			MyBase.New("noparam", attributes, OfficeMsoGradientStyleType.Id, IntegerType.Id)
		End Sub

		''' <summary>
		''' Declines any access that carries parameters, so only msoGradientVertical written without
		''' arguments is handled.
		''' </summary>
		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Returns 2, which equals the gradient style value of msoGradientDiagonalUp minus one
			' and matches msoAnchorCenter and msoHyperlinkInlineShape. Resolved is set only after
			' the result is assigned.
			accessor.result = IntegerType.Result(2)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
