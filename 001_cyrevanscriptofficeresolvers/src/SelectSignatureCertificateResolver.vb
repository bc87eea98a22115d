' Exposes SelectSignatureCertificate as a script step on a signature info value. It passes one
' object argument to the wrapped object's method of that name and yields an empty result. The
' Export attribute makes the class discoverable through MEF as an IElementResolver.
' InitializeMetadata registers its one action, CanHandle admits it only when the previous step
' produced OfficeSignatureInfoType.Id, and Execute does the call and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.common.ScriptUtils
Imports cyrevan.script.metadata
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class SelectSignatureCertificateResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action As action_signatureinfo_selectsignaturecertificate
        Dim parameter As ElementResolverParameter

        action = New action_signatureinfo_selectsignaturecertificate(ResolverActionAttributes.None)
        ' Unlike the string parameters of the neighbouring resolvers, this one is declared with
        ' ObjectType.Id; Execute forwards whatever ParseAccessorParam yields from param1 without
        ' checking its type.
        parameter = New ElementResolverParameter("ParentWindow", ObjectType.Id, False)
        action.Add(parameter)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SelectSignatureCertificate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureInfoType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.selectsignaturecertificate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "selectsignaturecertificate"
        End Get
    End Property

    Public Class action_signatureinfo_selectsignaturecertificate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Uses the same name and type ids as the certificate-detail action, so both resolvers
            ' attach to signature info values.
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeSignatureInfoType.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj, obj1 As Object
            obj = accessor.prev.result.Obj
            obj1 = ParseAccessorParam(accessor.param1)

            ' Late bound by name at run time; any return value is discarded because the step's
            ' declared and stored result is EmptyType.
            obj.SelectSignatureCertificate(obj1)

            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
