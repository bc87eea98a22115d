' Exposes an Office subject's MsoSignatureSubset group as a script element, exported with MEF
' under the IElementResolver contract so a composition container can find it. Its single action
' answers only parameterless access and returns a Result tagged with
' OfficeMsoSignatureSubsetType.Id. The signature-line and signature constant resolvers use that
' same id as their subject type. The ids therefore chain from Office to MsoSignatureSubset to an
' integer constant.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common
Imports UIAWinForms


<Export(GetType(IElementResolver))> _
Public Class MsoSignatureSubsetResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' The action gets attribute value 0, while the constant resolvers pass 128. It is the only
        ' action registered, so access with parameters is not handled by this resolver.
        Dim a As New action_noparam(0) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoSignatureSubset"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoSignatureSubsetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The constant resolvers for this group build their ids by adding a dot and their
            ' lowercased name to this string. TypeId returns it, so the static and instance ids
            ' agree.
            Return "office.msosignaturesubset"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msosignaturesubset"
        End Get
    End Property


    Class action_noparam : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoSignatureSubsetType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim r As New Result
            ' Only TypeId is set, and resolver, scope and context are not read, so the result is
            ' the same for every Office subject.
            r.TypeId = OfficeMsoSignatureSubsetType.Id
            accessor.result = r

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
