' Turns the IsCertificateExpired property of a signature-info value into a Boolean script result.
' The nested action accepts a step only when the previous result carries the signature-info type
' id. It then reads the property from the wrapped object, wraps it with BooleanType.Result and
' marks the accessor resolved. InitializeMetadata registers this single action, and SubjectTypeIds
' and ResultTypeIds repeat the ids passed to its constructor.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class IsCertificateExpiredResolver
    Inherits AbstractOfficeResolver

    Public Class action_signatureinfo_iscertificateexpired
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments are the subject key, the caller's attributes, the accepted subject
            ' type id and the produced result type id. InitializeMetadata passes Nothing for the
            ' attributes.
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeSignatureInfoType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim prop = obj.IsCertificateExpired
            accessor.result = BooleanType.Result(prop)

            ' The result is stored before resolved is set, so any code that checks the flag finds
            ' the value already in place.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_signatureinfo_iscertificateexpired(Nothing)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsCertificateExpired"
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
            Return "office.iscertificateexpired"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return IsCertificateExpiredResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "iscertificateexpired"
        End Get
    End Property
End Class
