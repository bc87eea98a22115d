' Exposes GetCategories on blog extensibility objects as a four-argument call with no result. One
' action is registered, with parameters typed string, integer, object and object. Execute reads
' the four positional accessor parameters in that order, calls GetCategories on the wrapped
' object, and marks the accessor resolved with an empty result.
#Region "Imports directives"
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
#End Region

#Region "Resolver GetCategories"
''' <summary>
''' Resolver GetCategories
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class GetCategoriesResolver
	Inherits AbstractOfficeResolver

	#Region "Actions of Resolver GetCategories"
	Public Class action_iblogextensibility_getcategories
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("iblogextensibility", attributes, OfficeIBlogExtensibilityType.Id, EmptyType.Id)
		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only previous results typed OfficeIBlogExtensibilityType are accepted.
			If accessor.prev.result.TypeId = OfficeIBlogExtensibilityType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' get $this value
			Dim m_this = accessor.prev.result.Obj
			' get parameters
			Dim Account = ScriptUtils.ParseAccessorParam(accessor.param1)
			' Arguments are read strictly by position, so param1 through param4 must follow the
			' registration order Account, ParentWindow, Document and then the fourth object
			' parameter.
			Dim ParentWindow = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim _Document = ScriptUtils.ParseAccessorParam(accessor.param3)
			Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param4)
			' Any value returned by GetCategories is not captured, and the step always yields an
			' EmptyType result.
			m_this.GetCategories(Account,ParentWindow,_Document,p1)
			accessor.result = EmptyType.Result()
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	#End Region
	

	#Region "Resolver GetCategories Initialization"
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "GetCategories"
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
			Return "office.getcategories"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "getcategories"
		End Get
	End Property

	Protected Overrides Sub InitializeMetadata()
		' add action action_iblogextensibility_getcategories
		Dim action_iblogextensibility_getcategories__0 = New action_iblogextensibility_getcategories(0)
		' Account is declared as a string and ParentWindow as an integer, and both are added first
		' so that they line up with param1 and param2.
		Dim action_iblogextensibility_getcategories__Account__0 = New ElementResolverParameter("Account", StringType.Id, False)
		action_iblogextensibility_getcategories__0.Add(action_iblogextensibility_getcategories__Account__0)
		Dim action_iblogextensibility_getcategories__ParentWindow__1 = New ElementResolverParameter("ParentWindow", IntegerType.Id, False)
		action_iblogextensibility_getcategories__0.Add(action_iblogextensibility_getcategories__ParentWindow__1)
		' The third parameter, registered as "Document", is typed ObjectType and feeds the local
		' _Document in Execute.
		Dim action_iblogextensibility_getcategories__Document__2 = New ElementResolverParameter("Document", ObjectType.Id, False)
		action_iblogextensibility_getcategories__0.Add(action_iblogextensibility_getcategories__Document__2)
		' The fourth parameter is an ObjectType and feeds p1 through param4.
		Dim action_iblogextensibility_getcategories__3 = New ElementResolverParameter("", ObjectType.Id, False)
		action_iblogextensibility_getcategories__0.Add(action_iblogextensibility_getcategories__3)
		' The action uses attribute value 0 and is appended to the inherited _actions list once
		' its parameters are attached.
		_actions.Add(action_iblogextensibility_getcategories__0)
	End Sub
	#End Region
End Class
#End Region
