' Provides a read-only script member, "CertificateVerificationResults", on Office SignatureInfo
' values, exported through MEF as an IElementResolver. One action is registered. Its CanHandle
' accepts a preceding result only when it carries the SignatureInfo type id. Execute reads the
' property from the wrapped object and returns it as a CertificateVerificationResults result. That
' result type id is the same one declared by ResultTypeIds and passed to the action's base
' constructor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class CertificateVerificationResultsResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Only one action is registered, so SignatureInfo is the only subject this resolver serves.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_signatureinfo_certificateverificationresults(ResolverActionAttributes.None)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CertificateVerificationResults"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureInfoType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' This id must match the one the action gives its base constructor and the one Execute
            ' uses to wrap the value.
            Return OfficeCertificateVerificationResultsType.Id

        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.certificateverificationresults"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "certificateverificationresults"
        End Get
    End Property

    Public Class action_signatureinfo_certificateverificationresults
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureinfo", _
                        attributes, _
                        OfficeSignatureInfoType.Id, _
                        OfficeCertificateVerificationResultsType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The gate is an exact comparison of TypeId strings. A preceding result of any other
            ' type makes CanHandle return False and Execute is not reached through this action.
            If accessor.prev.result.TypeId = OfficeSignatureInfoType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no isSettingValue branch. Even an assignment request just reads the
            ' property and returns it, and nothing is written to the signature object.
            With accessor.prev.result.Obj
                Dim v As Object = .CertificateVerificationResults
                ' The property value is wrapped without conversion.
                accessor.result = OfficeCertificateVerificationResultsType.Result(v)
                accessor.resolved = True
            End With

            Return accessor.result
        End Function

    End Class

End Class
