' Adds a script element named ParentNode that moves from a custom XML node to its parent node.
' InitializeMetadata registers one action. When a chain reaches this element, that action's
' CanHandle checks that the previous step produced a custom XML node. Execute reads ParentNode
' from that object and wraps it with the same node type, so the element can be applied repeatedly
' to walk up the tree.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' MEF exports the class as an IElementResolver, so a composition container can discover it with
''' the other resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ParentNodeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_customxmlnode_parentnode = New action_customxmlnode_parentnode(0)
        _actions.Add(action_customxmlnode_parentnode)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ParentNode"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.parentnode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "parentnode"
        End Get
    End Property

    Public Class action_customxmlnode_parentnode
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, OfficeCustomXMLNodeType.Id)
        End Sub

        ''' <summary>
        ''' Acceptance depends only on the type id of the preceding result; the other arguments are
        ''' not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj_subject = accessor.prev.result.Obj
            Dim obj_result = obj_subject.ParentNode
            ' Because the parent is wrapped with the same node type id as the subject, another
            ' ParentNode or OwnerPart step can follow directly.
            accessor.result = OfficeCustomXMLNodeType.Result(obj_result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
