' Exposes a VerifyXmlDsig element that forwards six script arguments to the VerifyXmlDsig member
' of a signature-provider object and yields an empty result. InitializeMetadata builds the single
' action and declares its six parameters in order. Execute reads accessor.param1 through param6 in
' that same order, so the declared order and the param indices must stay aligned. The action
' applies only when the previous result carries the OfficeSignatureProviderType id, and it marks
' the accessor resolved once the call returns.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script
Imports System.Object
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes

<ExportAttribute(GetType(IElementResolver))> _
Public Class VerifyXmlDsigResolver
    Inherits AbstractOfficeResolver

    Public Class action_signatureprovider_verifyxmldsig
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' EmptyType is declared as the result type, matching the EmptyType.Result() that
            ' Execute stores after the call.
            MyBase.New("signatureprovider", attributes, OfficeSignatureProviderType.Id, EmptyType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' An exact type id comparison, so only results typed as a signature provider reach
            ' Execute.
            If accessor.prev.result.TypeId = OfficeSignatureProviderType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object


            ' Each positional parameter is converted by ScriptUtils.ParseAccessorParam before the
            ' call; param1 feeds QueryContinue and param6 feeds pcertverres, the same order in
            ' which InitializeMetadata adds them.
            Dim QueryContinue = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim psigsetup = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim psiginfo = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim XmlDsigStream = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim pcontverres = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim pcertverres = ScriptUtils.ParseAccessorParam(accessor.param6)

            ' Any return value of VerifyXmlDsig is discarded. If the call throws, the accessor
            ' stays unresolved because the assignments below are never reached.
            accessor.prev.result.Obj.VerifyXmlDsig(QueryContinue, _
                                                   psigsetup, _
                                                   psiginfo, _
                                                   XmlDsigStream, _
                                                   pcontverres, _
                                                   pcertverres)


            ' The chain continues from an empty result, not from the provider object, which
            ' differs from the property setters elsewhere in these resolvers.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "VerifyXmlDsig"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureProviderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.verifyxmldsig"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "verifyxmldsig"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()


        Dim action_signatureprovider_verifyxmldsig = New action_signatureprovider_verifyxmldsig(ResolverActionAttributes.None)

        ' Parameters are added in the order Execute reads them. QueryContinue and XmlDsigStream
        ' are typed as plain objects, while the other four carry their own Office type ids.
        Dim QueryContinueParam = New ElementResolverParameter("QueryContinue", ObjectType.Id, False)
        action_signatureprovider_verifyxmldsig.Add(QueryContinueParam)

        Dim psigsetupParam = New ElementResolverParameter("psigsetup", OfficeSignatureSetupType.Id, False)
        action_signatureprovider_verifyxmldsig.Add(psigsetupParam)

        Dim psiginfoParam = New ElementResolverParameter("psiginfo", OfficeSignatureInfoType.Id, False)
        action_signatureprovider_verifyxmldsig.Add(psiginfoParam)

        Dim XmlDsigStreamParam = New ElementResolverParameter("XmlDsigStream", ObjectType.Id, False)
        action_signatureprovider_verifyxmldsig.Add(XmlDsigStreamParam)


        Dim pcontverresParam = New ElementResolverParameter("pcontverres", OfficeContentVerificationResultsType.Id, False)
        action_signatureprovider_verifyxmldsig.Add(pcontverresParam)

        Dim pcertverresParam = New ElementResolverParameter("pcertverres", OfficeCertificateVerificationResultsType.Id, False)
        action_signatureprovider_verifyxmldsig.Add(pcertverresParam)

        ' The action is added to _actions only after all six parameters are attached, so it is
        ' complete when it is registered.
        _actions.Add(action_signatureprovider_verifyxmldsig)

    End Sub

End Class
