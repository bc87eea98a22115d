Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Attributes-property Element resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AttributesResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Initialize meta-data
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_customxmlnode_attributes As New action_customxmlnode_attributes((0))
        _actions.Add(action_customxmlnode_attributes)

    End Sub

    ''' <summary>
    ''' Gets Element name.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Attributes"
        End Get
    End Property

    ''' <summary>
    ''' Gets Type Ids of the Subject accepted by this Resolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets Result TypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is the node collection type, so the next element in the chain sees
            ' OfficeCustomXMLNodesType as its previous type.
            Return OfficeCustomXMLNodesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets type ID.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.attributes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Get Image keys.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "attributes"
        End Get
    End Property

    ''' <summary>
    ''' Define action(s) for customxmlnode
    ''' </summary>
    Public Class action_customxmlnode_attributes
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id here must match ResultTypeIds and the wrapper used in Execute.
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, OfficeCustomXMLNodesType.Id)
        End Sub

        ''' <summary>
        ''' This is an exact match on the single node type. A node collection passed as the
        ''' subject is refused.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevType = accessor.prev.result.TypeId
            If prevType = OfficeCustomXMLNodeType.Id Then Return True

            'This accessor Attributes cannot handle it.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' This is read only: there is no isSettingValue branch, so this element never
            ' writes to the node.
            Dim res = obj.Attributes
            ' Wrapping with the collection type is what lets a following accessor's CanHandle
            ' recognise the value.
            accessor.result = OfficeCustomXMLNodesType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class
