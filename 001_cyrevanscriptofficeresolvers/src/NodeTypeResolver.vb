Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF as IElementResolver, so a composition container that imports that contract
''' picks this resolver up without an explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class NodeTypeResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers one action, with no attributes set, that maps a custom XML node to its node
        ' type.
        Dim a_customxmlnode_nodetype As New action_customxmlnode_nodetype(ResolverActionAttributes.None)
        _actions.Add(a_customxmlnode_nodetype)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NodeType"
        End Get
    End Property

    ''' <summary>
    ''' The resolver applies to custom XML node subjects, the same id its action checks in
    ''' CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The result is typed as the MsoCustomXMLNodeType enumeration type and not as an integer or
    ''' string. Resolvers that take that type can act on it directly.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoCustomXMLNodeTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the type id can be read without an instance; TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.nodetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "nodetype"
        End Get
    End Property

    Public Class action_customxmlnode_nodetype : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Action name, then the subject type id it accepts and the result type id it produces,
            ' matching the resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, OfficeMsoCustomXMLNodeTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Only the type id of the previous step's result is checked; any other type makes this
            ' action decline.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' A late-bound read. The value goes into the enumeration type's Result unchanged.
            Dim result_obj = obj.NodeType
            accessor.result = OfficeMsoCustomXMLNodeTypeType.Result(result_obj)
            ' Marks the step as resolved; the same wrapped value is both stored on the accessor
            ' and returned.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
