' Provides a "ReplaceChildNode" script element that calls ReplaceChildNode on an Office custom XML
' node value with four or five converted script arguments. Its single nested action checks the
' previous element's type id in CanHandle. In Execute it passes the parsed parameters by position.
' InitializeMetadata registers the five parameter slots behind those positions, in that same
' order.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ReplaceChildNodeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Declares EmptyType.Id as its result type in the base constructor, and CanHandle accepts only
    ''' OfficeCustomXMLNodeType.Id.
    ''' </summary>
    Public Class action_customxmlnode_replacechildnode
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
            ' Four arguments call the four-argument form and five call the five-argument form.
            ' With any other count, result and resolved are left as they were and the accessor's
            ' existing result is returned.
            If accessor.Has4Params() Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                subject.ReplaceChildNode(param1, param2, param3, param4)
                ' The accessor takes on the previous element's result rather than an empty one, so
                ' the same node value stays available to whatever follows in the chain.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params() Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                subject.ReplaceChildNode(param1, param2, param3, param4, param5)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Public Sub New()

    End Sub
    ''' <summary>
    ''' Registers five slots in the positional order Execute uses: OldNode as a custom XML node,
    ''' NodeType as the MSO custom XML node type, and three blank-named slots.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        'customxmlnode.replacechildnode(OldNode,,,NodeType,)
        Dim action_customxmlnode_replacechildnode = New action_customxmlnode_replacechildnode(0)
        Dim action_customxmlnode_replacechildnode_param1 = New ElementResolverParameter("OldNode", OfficeCustomXMLNodeType.Id, False)
        action_customxmlnode_replacechildnode.Add(action_customxmlnode_replacechildnode_param1)
        ' This blank-named slot is typed ObjectType, so any script value can fill the second
        ' position. The same holds for the third and fifth slots.
        Dim action_customxmlnode_replacechildnode_param2 = New ElementResolverParameter("", ObjectType.Id, False)
        action_customxmlnode_replacechildnode.Add(action_customxmlnode_replacechildnode_param2)
        Dim action_customxmlnode_replacechildnode_param3 = New ElementResolverParameter("", ObjectType.Id, False)
        action_customxmlnode_replacechildnode.Add(action_customxmlnode_replacechildnode_param3)
        Dim action_customxmlnode_replacechildnode_param4 = New ElementResolverParameter("NodeType", OfficeMsoCustomXMLNodeTypeType.Id, False)
        action_customxmlnode_replacechildnode.Add(action_customxmlnode_replacechildnode_param4)
        Dim action_customxmlnode_replacechildnode_param5 = New ElementResolverParameter("", ObjectType.Id, False)
        action_customxmlnode_replacechildnode.Add(action_customxmlnode_replacechildnode_param5)
        _actions.Add(action_customxmlnode_replacechildnode)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ReplaceChildNode"
        End Get
    End Property

    ''' <summary>
    ''' The only subject type is the custom XML node, matching the one action's CanHandle check.
    ''' </summary>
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
            Return "office.replacechildnode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId returns the shared Id, so the id seen through an instance and through the
            ' type always agree.
            Return ReplaceChildNodeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "replacechildnode"
        End Get
    End Property

End Class
