' Exports a resolver through MEF as an IElementResolver so that the name MsoGradientStyle, used on
' an OfficeType subject, yields a value typed OfficeMsoGradientStyleType. Constant resolvers whose
' SubjectTypeIds name that type, such as msoGradientHorizontal, take that value as their subject.
' This gives the chain Office, then MsoGradientStyle, then a constant. The single action accepts
' only a bare reference with no arguments.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class MsoGradientStyleResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' Registers the only action with no attribute flags combined, unlike the constant
		' resolvers, which pass Private Or Constant.
		_actions.Add(New action_noparam(0))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "MsoGradientStyle"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return OfficeMsoGradientStyleType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msogradientstyle"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "msogradientstyle"
		End Get
	End Property

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoGradientStyleType.Id)
		End Sub

		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		''' <summary>
		''' Builds a fresh Result that carries a type id and no value, so later lookups can resolve
		''' members against OfficeMsoGradientStyleType. The accessor is flagged as resolved only
		''' after its result is stored.
		''' </summary>
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			Dim r As Result = New Result()
			r.TypeId = OfficeMsoGradientStyleType.Id
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
