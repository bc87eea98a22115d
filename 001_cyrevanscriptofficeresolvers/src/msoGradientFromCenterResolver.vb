' Exports a MEF resolver for msoGradientFromCenter, a constant reached from an
' OfficeMsoGradientStyleType value. It produces the integer 7, the largest value among the
' gradient style constants in these resolvers. Its Id is office.msogradientstyle followed by the
' lowercase constant name. ImageKeys returns the shared constant key.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoGradientFromCenterResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' Both Private and Constant are set on the only action, matching every other constant
		' resolver.
		_actions.Add(New action_noparam(ResolverActionAttributes.Private Or ResolverActionAttributes.Constant))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoGradientFromCenter"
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
			Return "office.msogradientstyle.msogradientfromcenter"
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
			' The subject and result ids passed here equal SubjectTypeIds and ResultTypeIds; keep
			' both in step if either changes.
			MyBase.New("noparam", attributes, OfficeMsoGradientStyleType.Id, IntegerType.Id)
		End Sub

		''' <summary>
		''' Any parameter list on the accessor makes this return False, so only the bare name is
		''' handled.
		''' </summary>
		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Unlike the type resolvers, which return a type-only Result, this wraps a fixed
			' integer value; the accessor is marked resolved after the result is stored.
			accessor.result = IntegerType.Result(7)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
