' Lets a script show the certificate behind an Office signature-info object by calling its
' ShowSignatureCertificate method with a parent window argument. One action is registered with a
' single object-typed ParentWindow parameter. Its CanHandle admits the element only after a
' signature-info result. Its Execute parses the argument, makes the late-bound call and leaves an
' empty result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class ShowSignatureCertificateResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_signatureinfo_showsignaturecertificate As New action_signatureinfo_showsignaturecertificate(0)
        ' ParentWindow is the only parameter and uses the generic object type id, so the metadata
        ' places no type on the window value.
        Dim param0_action_signatureinfo_showsignaturecertificate As New ElementResolverParameter("ParentWindow", cyrevan.script.common.ObjectType.Id, False)
        action_signatureinfo_showsignaturecertificate.Add(param0_action_signatureinfo_showsignaturecertificate)

        _actions.Add(action_signatureinfo_showsignaturecertificate)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowSignatureCertificate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureInfoType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.showsignaturecertificate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ShowSignatureCertificateResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showsignaturecertificate"
        End Get
    End Property

    Public Class action_signatureinfo_showsignaturecertificate
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Matching is on the previous result's type id alone; the underlying object itself is
            ' not inspected.
            Select Case accessor.prev.result.TypeId
                Case OfficeSignatureInfoType.Id
                    Return True
            End Select

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim baseObj As Object = accessor.prev.result.Obj
            ' Only param1 is read, in line with the single declared parameter; any further script
            ' arguments are not passed on.
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            baseObj.ShowSignatureCertificate(p1)
            ' The empty result replaces the signature-info object as the chain's current value.
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
