' Reports whether a signature-info value's certificate is revoked, as a Boolean script result.
' CanHandle gates the single nested action on the previous result's type id. Execute then reads
' IsCertificateRevoked from the wrapped object, wraps it with BooleanType.Result, stores it on the
' accessor and sets resolved. InitializeMetadata adds that action once, with no attributes, to the
' inherited _actions list.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class IsCertificateRevokedResolver
    Inherits AbstractOfficeResolver

    Public Class action_signatureinfo_iscertificaterevoked
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends on type id equality alone. Neither accessor.prev nor its result
            ' may be Nothing here.
            If (accessor.prev.result.TypeId = OfficeSignatureInfoType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' The property is read from the wrapped object at the moment Execute runs, so the
            ' result reflects the object's state at that point.
            Dim prop = obj.IsCertificateRevoked
            accessor.result = BooleanType.Result(prop)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_signatureinfo_iscertificaterevoked(Nothing)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsCertificateRevoked"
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
            Return "office.iscertificaterevoked"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return IsCertificateRevokedResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "iscertificaterevoked"
        End Get
    End Property
End Class
