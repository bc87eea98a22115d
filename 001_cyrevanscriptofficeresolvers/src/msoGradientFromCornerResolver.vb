' Exports, through MEF, a resolver for the constant msoGradientFromCorner. On an
' OfficeMsoGradientStyleType subject it returns the integer 5. The Id is the gradient style id
' plus the lowercase constant name. The class follows the same layout as its sibling gradient
' constants, with only the name, Id and value differing.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoGradientFromCornerResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' Registers the single action as both Private and Constant via a bitwise Or of the flags.
		_actions.Add(New action_noparam(ResolverActionAttributes.Private Or ResolverActionAttributes.Constant))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoGradientFromCorner"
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
			Return "office.msogradientstyle.msogradientfromcorner"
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
			' These two ids duplicate SubjectTypeIds and ResultTypeIds of the outer class; a
			' mismatch would leave the action typed differently from its resolver.
			MyBase.New("noparam", attributes, OfficeMsoGradientStyleType.Id, IntegerType.Id)
		End Sub

		''' <summary>
		''' Returns True only for a reference without parameters; a call with arguments is declined.
		''' </summary>
		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Produces the fixed integer 5. The result is stored, the accessor is then flagged
			' resolved, and the stored object is returned.
			accessor.result = IntegerType.Result(5)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
