' Reports whether a signature value is a signature line, as a Boolean script result. The nested
' action matches only previous results typed with the signature id; the signature-info id is not
' accepted. Execute then reads IsSignatureLine from the wrapped object, wraps it with
' BooleanType.Result and flags the accessor as resolved. InitializeMetadata registers that one
' action with no attributes.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' MEF exports the class under IElementResolver, which lets a composition container find it at run
''' time.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class IsSignatureLineResolver
    Inherits AbstractOfficeResolver

    Public Class action_signature_issignatureline
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signature", attributes, OfficeSignatureType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The comparison uses OfficeSignatureType.Id, so a value typed as signature info is
            ' refused even though it relates to signatures.
            If (accessor.prev.result.TypeId = OfficeSignatureType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim prop = obj.IsSignatureLine
            accessor.result = BooleanType.Result(prop)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_signature_issignatureline(Nothing)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsSignatureLine"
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
            Return "office.issignatureline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return IsSignatureLineResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "issignatureline"
        End Get
    End Property
End Class
