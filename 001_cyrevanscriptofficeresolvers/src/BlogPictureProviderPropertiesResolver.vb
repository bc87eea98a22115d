' Lets a script call BlogPictureProviderProperties on a blog picture extensibility object with two
' string arguments, and gives back an empty result. InitializeMetadata declares the two parameters
' in order. Execute reads them back by position as param1 and param2, so the order of declaration
' and the argument order of the call must stay aligned.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class BlogPictureProviderPropertiesResolver

	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_iblogpictureextensibility_blogpictureproviderproperties As New action_iblogpictureextensibility_blogpictureproviderproperties (0)
		' Declared first, so its value reaches Execute as accessor.param1.
		Dim parameter1 As New ElementResolverParameter("BlogPictureProvider", StringType.Id, False)
		action_iblogpictureextensibility_blogpictureproviderproperties.Add(parameter1)
		' Declared second, reaching Execute as accessor.param2.
		Dim parameter2 As New ElementResolverParameter("FriendlyName", StringType.Id, False)
		action_iblogpictureextensibility_blogpictureproviderproperties.Add(parameter2)
		Me._actions.Add(action_iblogpictureextensibility_blogpictureproviderproperties)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "BlogPictureProviderProperties"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeIBlogPictureExtensibilityType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' Scripts get an empty result; nothing the call produces is passed on.
			Return EmptyType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.blogpictureproviderproperties"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "blogpictureproviderproperties"
		End Get
	End Property



	Public Class action_iblogpictureextensibility_blogpictureproviderproperties
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("iblogpictureextensibility", attributes, OfficeIBlogPictureExtensibilityType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = OfficeIBlogPictureExtensibilityType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			Dim result As Object = accessor.prev.result.Obj
			' Each raw parameter goes through ScriptUtils.ParseAccessorParam before the call, and
			' the two values are passed in declaration order.
			Dim BlogPictureProvider As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim FriendlyName As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
			' Invoked late-bound on the subject, so a missing method or arguments it cannot accept
			' surface as runtime errors, not at compile time.
			result.BlogPictureProviderProperties(BlogPictureProvider, FriendlyName)
			' The empty result is stored on the accessor and returned, matching the declared
			' EmptyType result id.
			accessor.result = EmptyType.Result()
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class


End Class
