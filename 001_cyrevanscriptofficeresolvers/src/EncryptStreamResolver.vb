' Runs the EncryptStream method of an encryption provider object from script. The class is
' exported through MEF as an IElementResolver. InitializeMetadata registers one action with four
' named parameters. When the previous step yields an encryption provider, Execute parses the four
' raw accessor parameters in order and passes them to a late-bound EncryptStream call. The call is
' treated as having no value: the accessor always resolves to an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.core.reflection

''' <summary>
''' 将加密的形式返回到流。SessionHandle，必选，整数。StreamName，必选，字符串。UnencryptedStream，必选，流。EncryptedStream，必选，返回流。
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EncryptStreamResolver : Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Parameters are attached to the action before it is added to _actions, so the action is
    ''' complete when it is registered.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim __action_encryptionprovider_encryptstream As New action_encryptionprovider_encryptstream(0)
        ' The order of these Add calls is kept in step with Execute, which reads param1 to param4
        ' by position; SessionHandle is first and typed as an integer.
        Dim __param_encryptionprovider_encryptstream_sessionhandle As New ElementResolverParameter("SessionHandle", IntegerType.Id, False)
        __action_encryptionprovider_encryptstream.Add(__param_encryptionprovider_encryptstream_sessionhandle)
        Dim __param_encryptionprovider_encryptstream_streamname As New ElementResolverParameter("StreamName", StringType.Id, False)
        __action_encryptionprovider_encryptstream.Add(__param_encryptionprovider_encryptstream_streamname)
        ' Both stream parameters are declared with the object type id, because no stream-specific
        ' script type is used.
        Dim __param_encryptionprovider_encryptstream_unencryptedstream As New ElementResolverParameter("UnencryptedStream", ObjectType.Id, False)
        __action_encryptionprovider_encryptstream.Add(__param_encryptionprovider_encryptstream_unencryptedstream)
        Dim __param_encryptionprovider_encryptstream_encryptedstream As New ElementResolverParameter("EncryptedStream", ObjectType.Id, False)
        __action_encryptionprovider_encryptstream.Add(__param_encryptionprovider_encryptstream_encryptedstream)
        _actions.Add(__action_encryptionprovider_encryptstream)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EncryptStream"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeEncryptionProviderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The empty type id is the result type, which matches the EmptyType.Result that
            ' Execute returns.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.encryptstream"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "encryptstream"
        End Get
    End Property

    Public Class action_encryptionprovider_encryptstream : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("encryptionprovider", attributes, OfficeEncryptionProviderType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeEncryptionProviderType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Has no separate set branch: every access that reaches this action invokes the method.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim __ctrl As Object = accessor.prev.result.Obj
            ' Each raw parameter goes through ParseAccessorParam, so p1 to p4 hold parsed values
            ' rather than the accessor's own parameter objects.
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
            ' Late-bound method call on an Object; the method is looked up when the code runs, and
            ' its return value is not kept.
            __ctrl.EncryptStream(p1, p2, p3, p4)

            ' The step yields an empty result whatever the call did, so no value from the provider
            ' reaches the next step.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
