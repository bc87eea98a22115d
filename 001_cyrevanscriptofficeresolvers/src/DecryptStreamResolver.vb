' Defines the DecryptStream element for encryption provider values: it forwards four script
' arguments to the provider's DecryptStream method and yields an empty result. MEF exports the
' class as an IElementResolver. InitializeMetadata declares the parameters in the order session
' handle, stream name, encrypted stream, unencrypted stream. Execute reads accessor.param1 through
' param4 in that same order, so the declaration order and the positional reads must change
' together. CanHandle gates on the previous element's encryption provider type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "EncryptionProvider interface"
#Region "resolver declaration"
<Export(GetType(IElementResolver))>
Public Class DecryptStreamResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Add available actions
        Dim action As action_encryptionprovider_decryptstream = New action_encryptionprovider_decryptstream(0)
        Dim _param As ElementResolverParameter
        _param = New ElementResolverParameter("SessionHandle", IntegerType.Id, False)
        action.Add(_param)
        _param = New ElementResolverParameter("StreamName", StringType.Id, False)
        action.Add(_param)
        ' Both stream arguments use the generic object type id, so the metadata declares no stream
        ' type, and the values are passed on just as ParseAccessorParam returns them.
        _param = New ElementResolverParameter("EncryptedStream", ObjectType.Id, False)
        action.Add(_param)
        _param = New ElementResolverParameter("UnencryptedStream", ObjectType.Id, False)
        action.Add(_param)
        _actions.Add(action)
    End Sub

#Region "type attributes"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DecryptStream"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeEncryptionProviderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.decryptstream"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "decryptstream"
        End Get
    End Property
#End Region

#Region "resolver actions"
    Public Class action_encryptionprovider_decryptstream
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("encryptionprovider", attributes, OfficeEncryptionProviderType.Id, EmptyType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = OfficeEncryptionProviderType.Id
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim _office As Object = accessor.prev.result.Obj
            Dim paramSessionHandle As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim paramStreamName As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim paramEncryptedStream As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim paramUnencryptedStream As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
            ' The call is late-bound on Object and all four arguments are typed Object, so the
            ' argument types are matched only at run time. A mismatch or a missing member raises
            ' an exception from this line.
            _office.DecryptStream(paramSessionHandle, paramStreamName, paramEncryptedStream, paramUnencryptedStream)
            ' The call's return value, if any, is discarded, and the element resolves to an empty
            ' result.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
#End Region
