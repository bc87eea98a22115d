' Exposes a NodeValue script member on custom XML nodes that works as both a getter and a setter.
' Execute branches on accessor.isSettingValue. When setting, it passes the supplied string through
' UndoubleQuotes, writes it to the object through late binding and keeps the node result
' unchanged. When reading, it wraps the property value as a string result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class NodeValueResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_customxmlnode_nodevalue As New action_customxmlnode_nodevalue(ResolverActionAttributes.None)
        _actions.Add(a_customxmlnode_nodevalue)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NodeValue"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.nodevalue"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "nodevalue"
        End Get
    End Property

    Public Class action_customxmlnode_nodevalue : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Both branches set result and resolved, so the single return below serves either
            ' path.
            If accessor.isSettingValue Then
                Dim value As String
                ' The assigned text is the value's StrVal after UndoubleQuotes, not the raw
                ' string.
                value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.NodeValue = value
                ' After a set, the result is the preceding node result itself, not the new string,
                ' so the chain still holds a node.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim result_obj = obj.NodeValue
                ' Read path: the late-bound value is wrapped as a string result.
                accessor.result = StringType.Result(result_obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
