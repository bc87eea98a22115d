' Provides a "ReplaceChildSubtree" script element that calls ReplaceChildSubtree on an Office
' custom XML node value, passing an XML string and the node to replace. CanHandle matches the
' previous element's type id. Execute parses both arguments and reports an empty result.
' InitializeMetadata registers the two parameters in the order Execute passes them.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ReplaceChildSubtreeResolver
    Inherits AbstractOfficeResolver

    Public Class action_customxmlnode_replacechildsubtree
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Two arguments are read, param1 as the XML text and param2 as the old node, with no
            ' branching on how many were supplied.
            Dim subject = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            subject.ReplaceChildSubtree(param1, param2)
            ' Any return value of ReplaceChildSubtree is dropped. The element yields an empty
            ' result, so the node is not handed on along the chain.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Public Sub New()

    End Sub
    Protected Overrides Sub InitializeMetadata()

        'customxmlnode.replacechildsubtree(XML,OldNode)
        Dim action_customxmlnode_replacechildsubtree = New action_customxmlnode_replacechildsubtree(0)
        ' XML expects StringType.Id, and OldNode expects OfficeCustomXMLNodeType.Id, the same type
        ' as the subject the call runs on.
        Dim action_customxmlnode_replacechildsubtree_param1 = New ElementResolverParameter("XML", StringType.Id, False)
        action_customxmlnode_replacechildsubtree.Add(action_customxmlnode_replacechildsubtree_param1)
        Dim action_customxmlnode_replacechildsubtree_param2 = New ElementResolverParameter("OldNode", OfficeCustomXMLNodeType.Id, False)
        action_customxmlnode_replacechildsubtree.Add(action_customxmlnode_replacechildsubtree_param2)
        _actions.Add(action_customxmlnode_replacechildsubtree)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ReplaceChildSubtree"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.replacechildsubtree"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId returns the shared Id, so both ways of reading the resolver's id give
            ' "office.replacechildsubtree".
            Return ReplaceChildSubtreeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "replacechildsubtree"
        End Get
    End Property

End Class
