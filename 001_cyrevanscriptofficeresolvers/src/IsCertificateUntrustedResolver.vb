' Publishes the IsCertificateUntrusted flag of a signature-info value as a Boolean script result.
' The nested action accepts a step only when the previous result has the signature-info type id.
' It reads the property from that result's object, wraps the value through BooleanType.Result and
' marks the accessor resolved. InitializeMetadata registers the action, and the resolver's
' properties give its name, id, image key and type ids.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class IsCertificateUntrustedResolver
    Inherits AbstractOfficeResolver

    Public Class action_signatureinfo_iscertificateuntrusted
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject key "signatureinfo" and the two type ids passed here should stay
            ' consistent with SubjectTypeIds and ResultTypeIds below.
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeSignatureInfoType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim prop = obj.IsCertificateUntrusted
            accessor.result = BooleanType.Result(prop)

            accessor.resolved = True
            ' The same object that is stored in accessor.result is returned, so callers can read
            ' the value from either place.
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_signatureinfo_iscertificateuntrusted(Nothing)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsCertificateUntrusted"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureInfoType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.iscertificateuntrusted"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return IsCertificateUntrustedResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "iscertificateuntrusted"
        End Get
    End Property
End Class
