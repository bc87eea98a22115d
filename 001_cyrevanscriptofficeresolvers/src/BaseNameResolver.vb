Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' BaseName-property Element resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BaseNameResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Initialize meta-data
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_customxmlnode_basename As New action_customxmlnode_basename((0))
        _actions.Add(action_customxmlnode_basename)

    End Sub

    ''' <summary>
    ''' Gets Element name.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BaseName"
        End Get
    End Property

    ''' <summary>
    ''' Gets Type Ids of the Subject accepted by this Resolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This shares the custom XML node subject type with the Attributes resolver. Each
            ' resolver registers its own action for it.
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets Result TypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets type ID.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.basename"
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
            Return "basename"
        End Get
    End Property

    ''' <summary>
    ''' Define action(s) for customxmlnode
    ''' </summary>
    Public Class action_customxmlnode_basename
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' This is an exact match on the single node type id. Any other subject is refused.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevType = accessor.prev.result.TypeId
            If prevType = OfficeCustomXMLNodeType.Id Then Return True

            'This accessor BaseName cannot handle it.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' This is read only: there is no isSettingValue branch, so BaseName is never
            ' written.
            Dim res = obj.BaseName
            ' The property value is wrapped as a script string, matching ResultTypeIds.
            accessor.result = StringType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class
