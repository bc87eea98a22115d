' Reads the ContentVerificationResults of a signature info object and returns them as a typed
' Office result for scripts to work with. The MEF IElementResolver export makes the class
' available to a composition container. InitializeMetadata adds one nested action. That action's
' CanHandle gates on the previous step's result type, and its Execute performs the read through
' the ElementAccessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ContentVerificationResultsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_signatureinfo_contentverificationresults As New action_signatureinfo_contentverificationresults(0)
        _actions.Add(action_signatureinfo_contentverificationresults)

    End Sub

    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "ContentVerificationResults"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureInfoType.Id
        End Get
    End Property


    ''' <summary>
    ''' The results come back under their own Office type id rather than a generic object, so later
    ''' steps can be matched against that specific type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeContentVerificationResultsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.contentverificationresults"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "contentverificationresults"
        End Get
    End Property

    Public Class action_signatureinfo_contentverificationresults
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, OfficeContentVerificationResultsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a signature info result from the previous step is accepted; anything else makes
            ' this return False.
            If accessor.prev.result.TypeId = OfficeSignatureInfoType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' This is read-only: each call fetches ContentVerificationResults from the signature
            ' info and wraps it with OfficeContentVerificationResultsType.Result. It then stores
            ' that value as the accessor's new result and sets resolved.
            Dim subj = accessor.prev.result.Obj
            Dim res = subj.ContentVerificationResults
            accessor.result = OfficeContentVerificationResultsType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
