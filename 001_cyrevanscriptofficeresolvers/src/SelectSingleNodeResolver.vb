' Exposes SelectSingleNode as a script step on either a custom XML node or a custom XML part. It
' passes an XPath string to the wrapped object and wraps the answer as a single custom XML node
' value. InitializeMetadata registers two actions, one for each subject type, each owning its own
' XPath parameter. Both Execute bodies run the same late-bound call and store the wrapped node on
' the accessor; they differ only in the type id their CanHandle tests. The declared result type,
' OfficeCustomXMLNodeType.Id, is also a subject type of both SelectNodes and this resolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.common.ScriptUtils
Imports cyrevan.script.metadata
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class SelectSingleNodeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action As action_customxmlnode_selectsinglenode
        Dim partAction As action_customxmlpart_selectsinglenode
        Dim parameter As ElementResolverParameter

        action = New action_customxmlnode_selectsinglenode(ResolverActionAttributes.None)
        parameter = New ElementResolverParameter("XPath", StringType.Id, False)
        action.Add(parameter)
        _actions.Add(action)

        partAction = New action_customxmlpart_selectsinglenode(ResolverActionAttributes.None)
        parameter = New ElementResolverParameter("XPath", StringType.Id, False)
        partAction.Add(parameter)
        _actions.Add(partAction)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SelectSingleNode"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-separated list of both subject types, matching the two actions registered
            ' above.
            Return OfficeCustomXMLNodeType.Id & "," & OfficeCustomXMLPartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Unlike SelectNodes, which yields a nodes collection type, this resolver yields a
            ' single node type.
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.selectsinglenode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "selectsinglenode"
        End Get
    End Property

    Public Class action_customxmlnode_selectsinglenode
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result are both the node type, since this action maps a node to another
            ' node.
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, OfficeCustomXMLNodeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj, obj1 As Object
            obj = accessor.prev.result.Obj
            obj1 = ParseAccessorParam(accessor.param1)

            ' Late bound: SelectSingleNode is looked up by name on the runtime object, taking the
            ' parsed XPath from param1.
            Dim obj2 As Object = obj.SelectSingleNode(obj1)

            accessor.result = OfficeCustomXMLNodeType.Result(obj2)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Class action_customxmlpart_selectsinglenode
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, OfficeCustomXMLNodeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Example: a previous result tagged OfficeCustomXMLPartType.Id is accepted here; one
            ' tagged OfficeCustomXMLNodeType.Id is accepted by
            ' action_customxmlnode_selectsinglenode instead.
            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj, obj1 As Object
            obj = accessor.prev.result.Obj
            obj1 = ParseAccessorParam(accessor.param1)

            Dim obj2 As Object = obj.SelectSingleNode(obj1)

            ' Stores the wrapped node and marks the accessor resolved exactly as the node action
            ' does; keep the two in step.
            accessor.result = OfficeCustomXMLNodeType.Result(obj2)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
