' Supplies the ModifiedBy value for four Office subject types: document library versions and
' shared workspace files, links and tasks. InitializeMetadata creates one nested action per type
' and adds it to the inherited _actions list. During resolution, an action's CanHandle checks the
' type id of the result produced by the preceding element (accessor.prev). Its Execute then reads
' ModifiedBy from that result's object by late binding and stores it on the accessor as a string
' result. SubjectTypeIds names the same four type ids the actions accept, so adding a subject type
' means changing both places.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export under the IElementResolver contract lets a composition container find this
''' resolver through that interface rather than by its concrete class.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ModifiedByResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Each action is built with the zero value of ResolverActionAttributes and appended. There is
    ''' exactly one action per subject type, so for a given preceding result at most one CanHandle
    ''' returns True.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_documentlibraryversion_modifiedby = New action_documentlibraryversion_modifiedby(0)
        _actions.Add(action_documentlibraryversion_modifiedby)

        Dim action_sharedworkspacefile_modifiedby = New action_sharedworkspacefile_modifiedby(0)
        _actions.Add(action_sharedworkspacefile_modifiedby)

        Dim action_sharedworkspacelink_modifiedby = New action_sharedworkspacelink_modifiedby(0)
        _actions.Add(action_sharedworkspacelink_modifiedby)

        Dim action_sharedworkspacetask_modifiedby = New action_sharedworkspacetask_modifiedby(0)
        _actions.Add(action_sharedworkspacetask_modifiedby)

    End Sub

    Overrides ReadOnly Property Name As String
        Get
            Return ("ModifiedBy")
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The ids are joined with commas and no spaces, so four ids give three separators. The
            ' list must stay in step with the actions added in InitializeMetadata.
            Return OfficeDocumentLibraryVersionType.Id + "," + OfficeSharedWorkspaceFileType.Id + "," + OfficeSharedWorkspaceLinkType.Id + "," + OfficeSharedWorkspaceTaskType.Id
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can refer to this resolver's id without an instance. TypeId returns
    ''' the same value for instances.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ReturN ("office.modifiedby")
        End Get
    End Property

    Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Overrides ReadOnly Property ImageKeys As String
        Get
            Return ("modifiedby")
        End Get
    End Property

    ''' <summary>
    ''' Handles ModifiedBy when the preceding element yielded a document library version. The three
    ''' actions below repeat this flow and differ only in the accepted type id and the name passed
    ''' to the base.
    ''' </summary>
    Public Class action_documentlibraryversion_modifiedby
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the accepted subject type id and the string result type id to the base,
            ' together with the action name and attributes.
            MyBase.New("documentlibraryversion", attributes, OfficeDocumentLibraryVersionType.Id, common.StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' This is an equality test on the preceding result's type id. Any other type,
            ' including the other three Office types, returns False and is left to another action.
            If accessor.prev.result.TypeId = OfficeDocumentLibraryVersionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim target As Object = accessor.prev.result.Obj
            ' target is declared As Object, so ModifiedBy is bound at run time by name. An object
            ' without that member raises MissingMemberException, and a Nothing object fails here
            ' too.
            Dim modifiedby = target.ModifiedBy

            ' The value is wrapped as the string result type declared in ResultTypeIds and
            ' resolved is set. The same object stored on the accessor is also returned.
            accessor.result = common.StringType.Result(modifiedby)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same flow as the document library version action, for shared workspace files.
    ''' </summary>
    Public Class action_sharedworkspacefile_modifiedby
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefile", attributes, OfficeSharedWorkspaceFileType.Id, common.StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFileType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim target As Object = accessor.prev.result.Obj
            Dim modifiedby = target.ModifiedBy

            accessor.result = common.StringType.Result(modifiedby)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same flow, for shared workspace links.
    ''' </summary>
    Public Class action_sharedworkspacelink_modifiedby
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacelink", attributes, OfficeSharedWorkspaceLinkType.Id, common.StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinkType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim target As Object = accessor.prev.result.Obj
            Dim modifiedby = target.ModifiedBy

            accessor.result = common.StringType.Result(modifiedby)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same flow, for shared workspace tasks.
    ''' </summary>
    Public Class action_sharedworkspacetask_modifiedby
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, common.StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTaskType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim target As Object = accessor.prev.result.Obj
            Dim modifiedby = target.ModifiedBy

            accessor.result = common.StringType.Result(modifiedby)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
