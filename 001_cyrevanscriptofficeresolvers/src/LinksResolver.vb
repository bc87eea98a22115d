' Lets scripts step from an Office shared workspace object to its Links collection. MEF exports
' the class as an IElementResolver, and InitializeMetadata registers a single action. That action
' is chosen when the previous result has the shared-workspace type id. Its Execute fetches Links
' by late binding and wraps the collection in the links type, so later steps can resolve members
' against it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class LinksResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim action_sharedworkspace_links As New action_sharedworkspace_links(ResolverActionAttributes.None)
        Me._actions.Add(action_sharedworkspace_links)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Links"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSharedWorkspaceType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeSharedWorkspaceLinksType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.links"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return LinksResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "links"
        End Get
    End Property

    Public Class action_sharedworkspace_links
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, OfficeSharedWorkspaceLinksType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This comparison ties the action to shared workspaces; the same id is declared in
            ' SubjectTypeIds and passed to the action's base constructor.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject, obj As Object
            ' The member access on an Object-typed subject is resolved at run time, so the wrapped
            ' object must expose a Links member.
            subject = accessor.prev.result.Obj
            obj = subject.Links
            accessor.result = OfficeSharedWorkspaceLinksType.Result(obj)
            ' Marking the accessor resolved and returning the stored result tells the caller this
            ' step is finished.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
