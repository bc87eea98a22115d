' Exports, through MEF, a resolver for the constant msoGradientHorizontal. Taken on an
' OfficeMsoGradientStyleType subject, it returns the integer 1. Its Id extends the gradient style
' id with the constant's lowercase name. Like its siblings, it has one argument-free action
' flagged Private and Constant.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoGradientHorizontalResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' Uses Or to combine the Private and Constant flags into the single action's attributes.
		_actions.Add(New action_noparam(ResolverActionAttributes.Private Or ResolverActionAttributes.Constant))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoGradientHorizontal"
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
			Return "office.msogradientstyle.msogradienthorizontal"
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
			' The ids given here must match SubjectTypeIds and ResultTypeIds above, because both
			' describe the same subject-to-result mapping.
			MyBase.New("noparam", attributes, OfficeMsoGradientStyleType.Id, IntegerType.Id)
		End Sub

		''' <summary>
		''' Accepts only an access with no parameters, so msoGradientHorizontal(0) is not handled by
		''' this action.
		''' </summary>
		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Returns the integer 1, the smallest non-negative value among the gradient style
			' constants here. The accessor is flagged resolved after its result is set.
			accessor.result = IntegerType.Result(1)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
