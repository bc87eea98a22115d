' Reports whether a signature value is signed, as a Boolean script result. CanHandle accepts only
' a previous result carrying the signature type id. Execute reads IsSigned from that result's
' object, wraps the value with BooleanType.Result, stores it on the accessor and sets resolved.
' InitializeMetadata registers this single action, and the properties expose its name, ids and
' image key.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class IsSignedResolver
    Inherits AbstractOfficeResolver

    Public Class action_signature_issigned
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' This shares the subject key "signature" and both type ids with the IsSignatureLine
            ' action; only the property read in Execute differs.
            MyBase.New("signature", attributes, OfficeSignatureType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeSignatureType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim prop = obj.IsSigned
            accessor.result = BooleanType.Result(prop)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are Nothing, and this is the only entry the resolver adds to _actions.
        Dim action As New action_signature_issigned(Nothing)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsSigned"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.issigned"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return IsSignedResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "issigned"
        End Get
    End Property
End Class
