' Exposes a NextSibling script member on custom XML nodes. The one action accepts a preceding node
' result and reads its NextSibling through late binding. It wraps the value as another node
' result, so more node members can be chained onto it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class NextSiblingResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_customxmlnode_nextsibling As New action_customxmlnode_nextsibling(ResolverActionAttributes.None)
        _actions.Add(a_customxmlnode_nextsibling)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NextSibling"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type equals the subject type, which lets NextSibling be applied again to
            ' its own output.
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.nextsibling"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "nextsibling"
        End Get
    End Property

    Public Class action_customxmlnode_nextsibling : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, OfficeCustomXMLNodeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Only a preceding result typed as a custom XML node is accepted.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound read; whatever the property returns is handed to
            ' OfficeCustomXMLNodeType.Result as is, with no test in this method.
            Dim result_obj = obj.NextSibling
            ' Wrapping as a node result lets a following action that tests for
            ' OfficeCustomXMLNodeType.Id, such as this one or NodeValue, accept it.
            accessor.result = OfficeCustomXMLNodeType.Result(result_obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
