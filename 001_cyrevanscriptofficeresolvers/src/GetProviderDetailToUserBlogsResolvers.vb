' Registers script resolvers that let a script call methods on Office objects reached earlier in
' an expression chain: recent posts, user blogs, screentip and supertip text, sync update,
' provider detail and signature detail. Each resolver class declares its name, subject type,
' result type and parameters in InitializeMetadata, and adds one or more nested action objects to
' the inherited _actions list. At run time an action's CanHandle checks the type id of the
' previous element's result. Its Execute then parses the accessor's raw parameters, calls the
' same-named method on the subject object through late binding, and stores the wrapped result on
' the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can discover it without any explicit registration; without the attribute
''' the resolver would never be offered to scripts.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class GetRecentPostsResolver
	Inherits AbstractOfficeResolver
	''' <summary>
	''' Builds the single action for this resolver, whose six parameters are added in the order the
	''' subject method expects, because Execute later maps accessor.param1 through param6 to call
	''' arguments purely by position.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim act1 As New action_iblogextensibility_getrecentposts(0)
		Dim param1 As New ElementResolverParameter("Account", StringType.Id, False)
		act1.Add(param1)
		Dim param2 As New ElementResolverParameter("ParentWindow", IntegerType.Id, False)
		act1.Add(param2)
		Dim param3 As New ElementResolverParameter("Document", ObjectType.Id, False)
		act1.Add(param3)
		' The last three parameters are declared with empty names, so they are identified only by
		' position, and all three are typed as ObjectType.
		Dim param4 As New ElementResolverParameter("", ObjectType.Id, False)
		act1.Add(param4)
		Dim param5 As New ElementResolverParameter("", ObjectType.Id, False)
		act1.Add(param5)
		Dim param6 As New ElementResolverParameter("", ObjectType.Id, False)
		act1.Add(param6)
		' Adding to the inherited _actions list is what makes the action reachable; an action
		' built but not added is never consulted.
		_actions.Add(act1)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "GetRecentPosts"
		End Get
	End Property
	''' <summary>
	''' The subject type id here matches the one each action passes to its base constructor and
	''' compares in CanHandle, so this resolver and its action describe the same receiver.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeIBlogExtensibilityType.Id
		End Get
	End Property
	''' <summary>
	''' EmptyType is reported because Execute ignores whatever GetRecentPosts returns and always
	''' yields EmptyType.Result().
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return EmptyType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.getrecentposts"
		End Get
	End Property
	''' <summary>
	''' TypeId forwards to the shared Id, so the string "office.getrecentposts" is the single key
	''' for both the instance and the type.
	''' </summary>
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return GetRecentPostsResolver.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "getrecentposts"
		End Get
	End Property
	Public Class action_iblogextensibility_getrecentposts
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The base constructor receives a group label, the attributes value, the subject type
			' id and the result type id, mirroring SubjectTypeIds and ResultTypeIds on the
			' enclosing resolver.
			MyBase.New("iblogextensibility", attributes, OfficeIBlogExtensibilityType.Id, EmptyType.Id)
		End Sub
		''' <summary>
		''' Accepts the element only when the previous element's result carries exactly the
		''' blog-extensibility type id, an ordinal string comparison; prev and prev.result are read
		''' without a null check, so a previous element must exist.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = OfficeIBlogExtensibilityType.Id Then
				Return True
			End If
			Return False
		End Function
		''' <summary>
		''' Runs only after CanHandle has accepted the accessor, so the previous result is assumed
		''' to hold the Office object to call.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			' Each raw accessor parameter is converted by ScriptUtils.ParseAccessorParam before
			' the call, and the six values keep the same positions as the parameters declared in
			' InitializeMetadata.
			Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
			Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
			Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
			Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
			' Because subject is typed As Object, VB resolves GetRecentPosts by late binding at
			' run time; a missing member or a wrong argument count raises an exception here rather
			' than a compile error, and the call's return value is discarded.
			subject.GetRecentPosts(param1, param2, param3, param4, param5, param6)
			' The result is stored on the accessor before resolved is set, and the same object is
			' returned, so callers may read it from either place.
			accessor.result = EmptyType.Result()
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Resolves GetScreentipMso on a command-bars subject, takes one string argument and returns a
''' string result.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class GetScreentipMsoResolver
	Inherits AbstractOfficeResolver
	Protected Overrides Sub InitializeMetadata()
		Dim act1 As New action_commandbars_getscreentipmso(0)
		' idMso is the only parameter, so Execute reads only accessor.param1.
		Dim param1 As New ElementResolverParameter("idMso", StringType.Id, False)
		act1.Add(param1)
		_actions.Add(act1)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "GetScreentipMso"
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeCommandBarsType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return StringType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.getscreentipmso"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "getscreentipmso"
		End Get
	End Property
	Public Class action_commandbars_getscreentipmso
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, StringType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			' The late-bound call returns Object, so the string type is not known until run time.
			Dim result As Object = subject.GetScreentipMso(param1)
			' CStr converts the late-bound result to String before wrapping it; a value that
			' cannot convert to String raises InvalidCastException at this point.
			accessor.result = StringType.Result(CStr(result))
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Same shape as GetScreentipMsoResolver, with one idMso string argument and a string result; only
''' the late-bound method name and the ids differ.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class GetSupertipMsoResolver
	Inherits AbstractOfficeResolver
	Protected Overrides Sub InitializeMetadata()
		Dim act1 As New action_commandbars_getsupertipmso(0)
		Dim param1 As New ElementResolverParameter("idMso", StringType.Id, False)
		act1.Add(param1)
		_actions.Add(act1)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "GetSupertipMso"
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeCommandBarsType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return StringType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.getsupertipmso"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "getsupertipmso"
		End Get
	End Property
	Public Class action_commandbars_getsupertipmso
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, StringType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			' The supertip text is fetched by late binding, so the command-bars object must expose
			' GetSupertipMso at run time.
			Dim result As Object = subject.GetSupertipMso(param1)
			' Wrapping through CStr gives the result the StringType declared in ResultTypeIds.
			accessor.result = StringType.Result(CStr(result))
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Resolves the argument-free GetUpdate call on a sync subject and yields an empty result.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class GetUpdateResolver
	Inherits AbstractOfficeResolver
	Protected Overrides Sub InitializeMetadata()
		' No parameters are added to the action, and Execute reads none of the accessor's
		' parameter slots.
		Dim act1 As New action_sync_getupdate(0)
		_actions.Add(act1)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "GetUpdate"
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeSyncType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return EmptyType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.getupdate"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "getupdate"
		End Get
	End Property
	Public Class action_sync_getupdate
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("sync", attributes, OfficeSyncType.Id, EmptyType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = OfficeSyncType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			' The late-bound GetUpdate call has no arguments, and any value it returns is dropped
			' in favour of EmptyType.Result().
			subject.GetUpdate()
			accessor.result = EmptyType.Result()
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Resolves GetUserBlogs on a blog-extensibility subject; the parameter list and flow are identical
''' to GetRecentPostsResolver, only the method name and ids differ.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class GetUserBlogsResolver
	Inherits AbstractOfficeResolver
	Protected Overrides Sub InitializeMetadata()
		Dim act1 As New action_iblogextensibility_getuserblogs(0)
		' Account, ParentWindow and Document come first, followed by three unnamed object
		' parameters, and this order fixes the argument positions used in Execute.
		Dim param1 As New ElementResolverParameter("Account", StringType.Id, False)
		act1.Add(param1)
		Dim param2 As New ElementResolverParameter("ParentWindow", IntegerType.Id, False)
		act1.Add(param2)
		Dim param3 As New ElementResolverParameter("Document", ObjectType.Id, False)
		act1.Add(param3)
		Dim param4 As New ElementResolverParameter("", ObjectType.Id, False)
		act1.Add(param4)
		Dim param5 As New ElementResolverParameter("", ObjectType.Id, False)
		act1.Add(param5)
		Dim param6 As New ElementResolverParameter("", ObjectType.Id, False)
		act1.Add(param6)
		_actions.Add(act1)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "GetUserBlogs"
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
			Return "office.getuserblogs"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return GetUserBlogsResolver.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "getuserblogs"
		End Get
	End Property
	Public Class action_iblogextensibility_getuserblogs
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("iblogextensibility", attributes, OfficeIBlogExtensibilityType.Id, EmptyType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = OfficeIBlogExtensibilityType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
			Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
			Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
			Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
			' Late-bound with six positional arguments; the return value is ignored, which matches
			' the EmptyType declared in ResultTypeIds.
			subject.GetUserBlogs(param1, param2, param3, param4, param5, param6)
			accessor.result = EmptyType.Result()
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Resolves GetProviderDetail on either of two subject types, encryption provider or signature
''' provider, through two separate actions that share one resolver name.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class GetProviderDetailResolver
	Inherits AbstractOfficeResolver
	Protected Overrides Sub InitializeMetadata()
		' The encryption-provider action takes one argument typed as an encryption-provider-detail
		' value.
		Dim act2 As New action_encryptionprovider_getproviderdetail(0)
		Dim param2 As New ElementResolverParameter("encprovdet", OfficeEncryptionProviderDetailType.Id, False)
		act2.Add(param2)
		_actions.Add(act2)
		' The signature-provider action is registered second, with its own detail type; which
		' action runs depends only on which CanHandle matches the previous result's type id.
		Dim act4 As New action_signatureprovider_getproviderdetail(0)
		Dim param4 As New ElementResolverParameter("sigprovdet", OfficeSignatureProviderDetailType.Id, False)
		act4.Add(param4)
		_actions.Add(act4)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "GetProviderDetail"
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Both subject type ids are joined with a comma, for example encryption id "E" and
			' signature id "S" give "E,S", so the resolver advertises both receivers in one
			' string.
			Return OfficeEncryptionProviderType.Id & "," & OfficeSignatureProviderType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' ObjectType covers both actions, since the detail value is passed back unconverted.
			Return ObjectType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.getproviderdetail"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return GetProviderDetailResolver.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "getproviderdetail"
		End Get
	End Property
	Public Class action_encryptionprovider_getproviderdetail
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("encryptionprovider", attributes, OfficeEncryptionProviderType.Id, ObjectType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Matches only the encryption-provider type id, so a signature provider falls through
			' to the other action.
			If accessor.prev.result.TypeId = OfficeEncryptionProviderType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			' The same late-bound method name is used by both actions; the distinct actions exist
			' only to route by subject type.
			Dim result As Object = subject.GetProviderDetail(param1)
			' ObjectType.Result wraps the returned value as is, without the CStr conversion used
			' by the string-returning resolvers.
			accessor.result = ObjectType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Class action_signatureprovider_getproviderdetail
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("signatureprovider", attributes, OfficeSignatureProviderType.Id, ObjectType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Matches only the signature-provider type id, complementing the encryption action so
			' the two checks never both accept the same result.
			If accessor.prev.result.TypeId = OfficeSignatureProviderType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			' Called by late binding on a signature-provider object, with the single parsed detail
			' argument.
			Dim result As Object = subject.GetProviderDetail(param1)
			accessor.result = ObjectType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Resolves GetSignatureDetail on a signature-info subject, taking one signature-detail argument
''' and returning the raw detail as an object.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class GetSignatureDetailResolver
	Inherits AbstractOfficeResolver
	Protected Overrides Sub InitializeMetadata()
		Dim act1 As New action_signatureinfo_getsignaturedetail(0)
		' The one parameter is typed with the signature-detail type id, so the script supplies
		' which detail to fetch.
		Dim param1 As New ElementResolverParameter("sigdet", OfficeSignatureDetailType.Id, False)
		act1.Add(param1)
		_actions.Add(act1)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "GetSignatureDetail"
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeSignatureInfoType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ObjectType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.getsignaturedetail"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "getsignaturedetail"
		End Get
	End Property
	Public Class action_signatureinfo_getsignaturedetail
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, ObjectType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Accepts only results whose type id equals the signature-info id; any other previous
			' result leaves this resolver unused.
			If accessor.prev.result.TypeId = OfficeSignatureInfoType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			' Late-bound lookup of GetSignatureDetail; a subject lacking that member throws at run
			' time.
			Dim result As Object = subject.GetSignatureDetail(param1)
			' The returned value is wrapped unchanged as ObjectType, then the accessor is marked
			' resolved and returned.
			accessor.result = ObjectType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
