' Turns a bare MsoWizardActType reference on the Office subject type into a result that carries
' only the wizard-act type id. That type id is the subject of the msoWizardAct constant resolvers
' in this document. InitializeMetadata registers the single action that does this, and the
' read-only properties supply the name, type ids and image key under which the resolver is
' exported and matched.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoWizardActTypeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The resolver's own metadata must agree with the ids this nested action passes to its base
    ''' constructor.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoWizardActTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Zero parameters is the only case handled, and a call with arguments falls through to
            ' False.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim r As New Result
            r.TypeId = OfficeMsoWizardActTypeType.Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' This uses None, unlike the constant resolvers, which pass Compiled.
        Dim a As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoWizardActType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoWizardActTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msowizardacttype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msowizardacttype"
        End Get
    End Property

End Class
