' Defines one MEF-exported resolver that maps a MsoSyncConflictResolutionType subject to the fixed
' integer 0. It has the same shape as the other constant resolvers: a single zero-parameter action
' with attribute value 128, IntegerType as its result type and "constant" as its image key. Its id
' is "office.msosyncconflictresolutiontype." plus the lowercased Name.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoSyncConflictClientWinsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSyncConflictClientWins"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSyncConflictResolutionTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The prefix is the sync-conflict group rather than the signature or soft-edge groups,
            ' matching SubjectTypeIds above.
            Return "office.msosyncconflictresolutiontype.msosyncconflictclientwins"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, OfficeMsoSyncConflictResolutionTypeType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any parameter makes CanHandle return False, so only bare access resolves.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 0 whatever the subject, and resolver, scope and context are unused.
            Dim r As Result = IntegerType.Result(0) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class
