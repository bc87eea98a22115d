Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.core.reflection

''' <summary>
''' 结束与EncryptionProvider对象之间的通信会话。SessionHandle，必选，整数。
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EndSessionResolver : Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One parameter, which Execute reads by position as param1.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The action is created with attributes 0 and given its single parameter before it is
        ' added to _actions, so its parameter list is complete once the resolver can find it.
        Dim __action_encryptionprovider_endsession As New action_encryptionprovider_endsession(0)
        ' SessionHandle is typed by IntegerType.Id, but Execute does not check that type itself.
        ' It passes the parsed value straight to the provider.
        Dim __param_encryptionprovider_endsession_sessionhandle As New ElementResolverParameter("SessionHandle", IntegerType.Id, False)
        __action_encryptionprovider_endsession.Add(__param_encryptionprovider_endsession_sessionhandle)
        _actions.Add(__action_encryptionprovider_endsession)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EndSession"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Only encryption provider objects are accepted as subjects.
            Return OfficeEncryptionProviderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' This shared Id is the same string that TypeId returns, so the resolver type can be named
    ''' without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.endsession"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "endsession"
        End Get
    End Property

    Public Class action_encryptionprovider_endsession : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject type and result type passed here match SubjectTypeIds and ResultTypeIds
            ' on the outer resolver.
            MyBase.New("encryptionprovider", attributes, OfficeEncryptionProviderType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous step's result in the access chain is checked. Anything other than
            ' an encryption provider makes the action decline.
            If accessor.prev.result.TypeId = OfficeEncryptionProviderType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' __ctrl is typed Object, so EndSession is bound at run time to whatever the previous
            ' step produced. CanHandle is what limits this to provider objects.
            Dim __ctrl As Object = accessor.prev.result.Obj
            ' param1 is parsed by ScriptUtils first, so the provider receives the parsed value
            ' rather than the raw accessor parameter.
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A late-bound call. If it throws, the lines below do not run and accessor stays
            ' unresolved.
            __ctrl.EndSession(p1)

            ' The result is Empty, so the provider object is not handed on to a chained
            ' access.
            accessor.result = EmptyType.Result()
            ' resolved is set only after result is assigned, so a caller that sees resolved as
            ' True also finds the Empty result.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
