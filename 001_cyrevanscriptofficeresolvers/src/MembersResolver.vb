' Reads the members collection of a shared workspace object and passes it on, typed as shared
' workspace members, to later steps in a script chain. The exported resolver registers one
' parameterless action that only reads. CanHandle admits the step only when the prior result has
' the shared workspace type id. Execute then reads the member late-bound and wraps whatever object
' comes back. SubjectTypeIds and ResultTypeIds repeat the two type ids given to the action's
' constructor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MembersResolver
    Inherits AbstractOfficeResolver

    Public Class action_sharedworkspace_members
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, OfficeSharedWorkspaceMembersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute has only a read path; accessor.value is never consulted.
            Dim parent As Object = accessor.prev.result.Obj
            Dim result As Object
            ' Late-bound read; a missing member on the object throws MissingMemberException at run
            ' time, and resolved stays unset.
            result = parent.Members
            accessor.result = OfficeSharedWorkspaceMembersType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_sharedworkspace_members(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Members"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSharedWorkspaceType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeSharedWorkspaceMembersType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.members"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance and the type expose one key.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "members"
        End Get
    End Property
End Class
