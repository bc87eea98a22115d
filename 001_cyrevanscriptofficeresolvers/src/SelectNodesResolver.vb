' Exposes SelectNodes as a script step on either a custom XML node or a custom XML part. It passes
' an XPath string to the wrapped object and wraps what comes back as a custom XML nodes value.
' InitializeMetadata registers two actions, one per subject type, each with its own XPath
' parameter. The two Execute bodies are identical; the actions differ only in which previous
' result type id their CanHandle tests.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.common.ScriptUtils
Imports cyrevan.script.metadata
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class SelectNodesResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action As action_customxmlnode_selectnodes
        Dim partAction As action_customxmlpart_selectnodes
        Dim parameter As ElementResolverParameter

        action = New action_customxmlnode_selectnodes(ResolverActionAttributes.None)
        parameter = New ElementResolverParameter("XPath", StringType.Id, False)
        action.Add(parameter)
        _actions.Add(action)

        partAction = New action_customxmlpart_selectnodes(ResolverActionAttributes.None)
        ' A new parameter object is created for the second action rather than reusing the first,
        ' so each action holds its own parameter instance.
        parameter = New ElementResolverParameter("XPath", StringType.Id, False)
        partAction.Add(parameter)
        _actions.Add(partAction)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SelectNodes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Lists both subject types as one comma-separated string, in the same order the
            ' actions are registered.
            Return OfficeCustomXMLNodeType.Id & "," & OfficeCustomXMLPartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeCustomXMLNodesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.selectnodes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "selectnodes"
        End Get
    End Property

    Public Class action_customxmlnode_selectnodes
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, OfficeCustomXMLNodesType.Id)
        End Sub

        ''' <summary>
        ''' Example: a previous result tagged OfficeCustomXMLNodeType.Id is accepted here, while one
        ''' tagged OfficeCustomXMLPartType.Id is accepted by action_customxmlpart_selectnodes
        ''' instead.
        ''' </summary>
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

            ' Late-bound call: SelectNodes is found by name on the wrapped node at run time, with
            ' the parsed XPath as its only argument.
            Dim obj2 As Object = obj.SelectNodes(obj1)

            accessor.result = OfficeCustomXMLNodesType.Result(obj2)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Class action_customxmlpart_selectnodes
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, OfficeCustomXMLNodesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id Then
                Return True
            End If
            Return False

        End Function

        ''' <summary>
        ''' Same steps as the node action's Execute, including the nodes-collection wrapping; keep
        ''' the two bodies in step when changing either.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj, obj1 As Object
            obj = accessor.prev.result.Obj
            obj1 = ParseAccessorParam(accessor.param1)

            Dim obj2 As Object = obj.SelectNodes(obj1)

            accessor.result = OfficeCustomXMLNodesType.Result(obj2)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
