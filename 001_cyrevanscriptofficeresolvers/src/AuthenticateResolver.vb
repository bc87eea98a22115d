' Exposes Authenticate as a script element on Office encryption provider objects, exported through
' MEF as an IElementResolver. InitializeMetadata registers one action with three object-typed
' parameters, and Execute maps the accessor's first three arguments onto them by position. The
' action accepts a step only when the previous result is an encryption provider. It calls
' Authenticate on that provider and wraps the returned value as an integer result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Authenticate-method Element resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AuthenticateResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Initialize meta-data
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_encryptionprovider_authenticate As New action_encryptionprovider_authenticate((0))
        ' The three parameters are positional: Execute reads param1, param2 and param3 in the
        ' order they are added here. Reordering these lines changes which argument reaches which
        ' Authenticate slot.
        action_encryptionprovider_authenticate.Add(New ElementResolverParameter("ParentWindow", ObjectType.Id, False))
        action_encryptionprovider_authenticate.Add(New ElementResolverParameter("EncryptionData", ObjectType.Id, False))
        ' The third parameter has an empty name but still occupies the third position, which
        ' Execute fills from accessor.param3.
        action_encryptionprovider_authenticate.Add(New ElementResolverParameter("", ObjectType.Id, False))
        _actions.Add(action_encryptionprovider_authenticate)

    End Sub

    ''' <summary>
    ''' Gets Element name.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Authenticate"
        End Get
    End Property

    ''' <summary>
    ''' Gets Type Ids of the Subject accepted by this Resolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeEncryptionProviderType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets Result TypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets type ID.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.authenticate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Get Image keys.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "authenticate"
        End Get
    End Property

    ''' <summary>
    ''' Define action(s) for encryptionprovider
    ''' </summary>
    Public Class action_encryptionprovider_authenticate
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("encryptionprovider", attributes, OfficeEncryptionProviderType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the encryption provider type id is accepted. prev.result must already exist,
            ' because it is read without a Nothing check.
            Dim prevType = accessor.prev.result.TypeId
            If prevType = OfficeEncryptionProviderType.Id Then Return True

            'This accessor Authenticate cannot handle it.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Each argument goes through ScriptUtils.ParseAccessorParam. The local names differ
            ' from the registered names, and only position links them: the first argument,
            ' registered as ParentWindow, becomes hWnd.
            Dim hWnd = ScriptUtils.ParseAccessorParam(accessor.param1) '@0
            Dim EncryptionData = ScriptUtils.ParseAccessorParam(accessor.param2) '@1
            Dim Action = ScriptUtils.ParseAccessorParam(accessor.param3) '@2
            Dim res = obj.Authenticate(hWnd, EncryptionData, Action)
            ' The return of Authenticate is wrapped with IntegerType.Result, matching
            ' ResultTypeIds.
            accessor.result = IntegerType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class
