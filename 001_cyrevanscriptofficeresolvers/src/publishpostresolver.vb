' Exposes PublishPost as a call on blog-extensibility subjects that returns nothing.
' InitializeMetadata declares ten parameters. Execute parses param1 through param10 with
' ScriptUtils.ParseAccessorParam and passes them by position to the native PublishPost method. The
' declaration list and the paramN fields are paired purely by position, and the empty result means
' the call produces no value for further chaining.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class PublishPostResolver
    Inherits AbstractOfficeResolver
#Region "Actions"
    Class action_iblogextensibility_publishpost
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iblogextensibility", attributes, OfficeIBlogExtensibilityType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeIBlogExtensibilityType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Resolution always invokes the native method; there is no separate get or set mode.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim nativeSubject = accessor.prev.result.Obj

            ' Each local matches the declaration at the same position. xHTML is fourth and comes
            ' from param4, the unnamed seventh entry supplies ac from param7, and PublishMessage
            ' is tenth and comes from param10.
            Dim account = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim parentWindow = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim document = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim xHTML = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim title = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim dateTime = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim ac = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim draft = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim postID = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim publishMessage = ScriptUtils.ParseAccessorParam(accessor.param10)

            ' Because the call is positional, the argument order must also follow the native
            ' method's own parameter order.
            nativeSubject.PublishPost(account, parentWindow, document, xHTML, title, dateTime, ac, draft, postID, publishMessage)

            ' EmptyType.Result matches the EmptyType.Id given to the constructor and reported by
            ' ResultTypeIds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_iblogextensibility_publishpost(0)
        action.Add(New ElementResolverParameter("Account", StringType.Id, False))
        action.Add(New ElementResolverParameter("ParentWindow", IntegerType.Id, False))
        action.Add(New ElementResolverParameter("Document", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("xHTML", StringType.Id, False))
        action.Add(New ElementResolverParameter("Title", StringType.Id, False))
        action.Add(New ElementResolverParameter("DateTime", StringType.Id, False))
        ' This seventh entry has an empty name, unlike the others, but its position still counts
        ' because param7 is read for it.
        action.Add(New ElementResolverParameter("", ObjectType.Id, False))
        ' Draft is declared boolean, while DateTime above is declared as a string, so scripts
        ' supply the date as text.
        action.Add(New ElementResolverParameter("Draft", BooleanType.Id, False))
        action.Add(New ElementResolverParameter("PostID", StringType.Id, False))
        action.Add(New ElementResolverParameter("PublishMessage", StringType.Id, False))
        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PublishPost"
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
            Return "office.publishpost"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "publishpost"
        End Get
    End Property
End Class
