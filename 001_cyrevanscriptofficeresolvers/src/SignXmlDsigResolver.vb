' Exposes SignXmlDsig on Office signature provider values. The single registered action accepts
' the call only when the preceding result is a signature provider. It then parses four positional
' parameters and forwards them to the object's SignXmlDsig method. Unlike Sign, it replaces the
' subject with an empty result, which matches its declared EmptyType result type.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class SignXmlDsigResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim signatureprovider_signxmldsig As New action_signatureprovider_signxmldsig(0)
        ' The second and third parameters are declared with the Office signature setup and
        ' signature info types; the first and fourth use the generic object type. Their order must
        ' match param1 to param4 in Execute.
        signatureprovider_signxmldsig.Add(New ElementResolverParameter("QueryContinue", ObjectType.Id, False))
        signatureprovider_signxmldsig.Add(New ElementResolverParameter("psigsetup", OfficeSignatureSetupType.Id, False))
        signatureprovider_signxmldsig.Add(New ElementResolverParameter("psiginfo", OfficeSignatureInfoType.Id, False))
        signatureprovider_signxmldsig.Add(New ElementResolverParameter("XmlDsigStream", ObjectType.Id, False))
        _actions.Add(signatureprovider_signxmldsig)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SignXmlDsig"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureProviderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.signxmldsig"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "signxmldsig"
        End Get
    End Property
    Public Class action_signatureprovider_signxmldsig

        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureprovider", attributes, OfficeSignatureProviderType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only when the previous result carries the signature provider type id. Any other
        ''' type yields False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '检查返回结果是不是对象类型成员
            If accessor.prev.result.TypeId = OfficeSignatureProviderType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' There is no branching on parameter count here. All four accessor parameters are parsed
        ''' on every call, so SignXmlDsig always receives four arguments.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim QueryContinue = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim psigsetup = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim psiginfo = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim XmlDsigStream = ScriptUtils.ParseAccessorParam(accessor.param4)

            obj.SignXmlDsig(QueryContinue, psigsetup, psiginfo, XmlDsigStream)
            ' EmptyType.Result() becomes the result, so the provider object is not passed on to a
            ' following element.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
