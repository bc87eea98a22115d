' Lets a script call BlogProviderProperties on a blog extensibility object with four arguments,
' and returns an empty result. InitializeMetadata declares two string parameters, a category
' support parameter and a Boolean parameter. Execute reads them back by position as param1 to
' param4 and passes them on in that order. No value from the call is kept, so the action is used
' only for its effect on the subject.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class BlogProviderPropertiesResolver

	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_iblogextensibility_blogproviderproperties As New action_iblogextensibility_blogproviderproperties (0)
		Dim parameter1 As New ElementResolverParameter("BlogProvider", StringType.Id, False)
		action_iblogextensibility_blogproviderproperties.Add(parameter1)
		Dim parameter2 As New ElementResolverParameter("FriendlyName", StringType.Id, False)
		action_iblogextensibility_blogproviderproperties.Add(parameter2)
		' Unlike the two strings before it, this parameter carries the category support type id.
		' The next one carries the Boolean id, so a script supplies a category value and a flag
		' here.
		Dim parameter3 As New ElementResolverParameter("CategorySupport", OfficeMsoBlogCategorySupportType.Id, False)
		action_iblogextensibility_blogproviderproperties.Add(parameter3)
		Dim parameter4 As New ElementResolverParameter("Padding", BooleanType.Id, False)
		action_iblogextensibility_blogproviderproperties.Add(parameter4)
		' Registered only after all four Add calls, so the action goes into the list with its full
		' parameter set.
		Me._actions.Add(action_iblogextensibility_blogproviderproperties)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "BlogProviderProperties"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeIBlogExtensibilityType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return EmptyType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.blogproviderproperties"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "blogproviderproperties"
		End Get
	End Property



	Public Class action_iblogextensibility_blogproviderproperties
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("iblogextensibility", attributes, OfficeIBlogExtensibilityType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

			' Matches only objects typed with the blog extensibility id; anything else is left to
			' other resolvers.
			If accessor.prev.result.TypeId = OfficeIBlogExtensibilityType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			Dim result As Object = accessor.prev.result.Obj
			' param1 to param4 follow the Add order in InitializeMetadata, and that is also the
			' argument order below; reordering either side would pass values to the wrong
			' arguments.
			Dim BlogProvider As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim FriendlyName As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim CategorySupport As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
			Dim Padding As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
			' A late-bound call on the subject object, so a missing method or an argument that
			' cannot be converted fails at runtime.
			result.BlogProviderProperties(BlogProvider, FriendlyName, CategorySupport, Padding)
			' An empty result, not the subject, is the value of the expression.
			accessor.result = EmptyType.Result()
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class


End Class
