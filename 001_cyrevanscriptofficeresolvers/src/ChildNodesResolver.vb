' Provides a read-only "ChildNodes" member on Office CustomXMLNode values, exported through MEF as
' an IElementResolver. One action is registered. Its CanHandle accepts a preceding result only
' when it has the CustomXMLNode type id. Execute reads the node's ChildNodes and wraps it under
' the CustomXMLNodes id, the collection type declared in ResultTypeIds.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ChildNodesResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' This single action makes CustomXMLNode the only subject type, which is the value
        ' SubjectTypeIds reports.
        Dim action1 As New action_customxmlnode_childnodes(ResolverActionAttributes.None)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ChildNodes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is the plural CustomXMLNodes type, distinct from the singular subject
            ' type. A ChildNodes result therefore does not pass this resolver's own CanHandle
            ' again.
            Return OfficeCustomXMLNodesType.Id

        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.childnodes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "childnodes"
        End Get
    End Property

    Public Class action_customxmlnode_childnodes
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", _
                        attributes, _
                        OfficeCustomXMLNodeType.Id, _
                        OfficeCustomXMLNodesType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check is an exact TypeId comparison against the CustomXMLNode id; anything else
            ' returns False.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No isSettingValue branch exists, so an assignment form also just reads ChildNodes.
            With accessor.prev.result.Obj
                Dim v As Object = .ChildNodes
                ' The collection is wrapped with no conversion, so the next step in the chain sees
                ' the CustomXMLNodes TypeId.
                accessor.result = OfficeCustomXMLNodesType.Result(v)
                accessor.resolved = True
            End With

            Return accessor.result
        End Function

    End Class

End Class
