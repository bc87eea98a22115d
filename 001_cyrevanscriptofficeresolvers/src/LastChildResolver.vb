' Returns the last child node of a custom XML node for script navigation. InitializeMetadata
' registers one read-only action. CanHandle accepts it when the preceding result is a custom XML
' node. Execute reads LastChild from that node and wraps it with the same custom XML node type, so
' the output carries the same type id its subject had.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

''' <summary>
''' Get custom XML node's last child node
''' </summary>
<Export(GetType(IElementResolver))>
Public Class LastChildResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        'customxmlnode
        '[lastchild]
        Dim action_customxmlnode_lastchild _
            = New action_customxmlnode_lastchild(ResolverActionAttributes.None)
        ' No parameters are registered; the action is a plain property read on the node.
        _actions.Add(action_customxmlnode_lastchild)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LastChild"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.lastchild"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "lastchild"
        End Get
    End Property

    Public Class action_customxmlnode_lastchild
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result are both the custom XML node type, as in SubjectTypeIds and
            ' ResultTypeIds above.
            MyBase.New("customxmlnode", attributes,
                OfficeCustomXMLNodeType.Id, OfficeCustomXMLNodeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) _
            As Boolean

            ' Accepts any step whose previous result has the custom XML node type id, including
            ' one produced by this same action.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id _
            Then Return True
            Return False

        End Function

        ''' <summary>
        ''' Execute has no isSettingValue check, so an assignment routed here would still only read
        ''' LastChild.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            Dim result = subject.LastChild
            ' The child is wrapped as returned; nothing here checks for a node without children,
            ' so whatever LastChild yields in that case is what gets wrapped.
            accessor.result = OfficeCustomXMLNodeType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
