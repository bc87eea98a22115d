' Supplies the ModifiedDate value for shared workspace files, links and tasks. Document library
' versions are not covered here; ModifiedResolver reads their Modified value instead.
' InitializeMetadata adds three nested actions to _actions. Each action's CanHandle accepts only a
' preceding result of its own type id. Its Execute reads ModifiedDate by late binding and stores
' it wrapped as an ObjectType result, not as a string. SubjectTypeIds lists the same three ids the
' actions are built for.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ModifiedDateResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action per subject type, each built with the zero value of ResolverActionAttributes.
    ''' Adding a type here also needs its id in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_sharedworkspacefile_modifieddate = New action_sharedworkspacefile_modifieddate(0)
        _actions.Add(action_sharedworkspacefile_modifieddate)

        Dim action_sharedworkspacelink_modifieddate = New action_sharedworkspacelink_modifieddate(0)
        _actions.Add(action_sharedworkspacelink_modifieddate)

        Dim action_sharedworkspacetask_modifieddate = New action_sharedworkspacetask_modifieddate(0)
        _actions.Add(action_sharedworkspacetask_modifieddate)

    End Sub

    Overrides ReadOnly Property Name As String
        Get
            Return ("ModifiedDate")
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Three ids joined with commas. The document library version type is absent, matching
            ' the actions registered above.
            Return OfficeSharedWorkspaceFileType.Id + "," + OfficeSharedWorkspaceLinkType.Id + "," + OfficeSharedWorkspaceTaskType.Id
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The generic object type is declared here, and each Execute wraps its value with
            ' ObjectType.Result to match.
            Return common.ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ReturN ("office.modifieddate")
        End Get
    End Property

    Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Overrides ReadOnly Property ImageKeys As String
        Get
            Return ("modifieddate")
        End Get
    End Property

    ''' <summary>
    ''' Handles ModifiedDate when the preceding element yielded a shared workspace file. The link
    ''' and task actions below differ only in their accepted type id and name.
    ''' </summary>
    Public Class action_sharedworkspacefile_modifieddate
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefile", attributes, OfficeSharedWorkspaceFileType.Id, common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Any other type id returns False, including document library versions, which no
            ' action in this resolver accepts.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFileType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim target As Object = accessor.prev.result.Obj
            ' ModifiedDate is bound at run time on the Object-typed target. A missing member or a
            ' Nothing object raises an exception here rather than returning a value.
            Dim modifieddate = target.ModifiedDate

            ' The value is stored as an object result, whatever its run-time type. The accessor is
            ' marked resolved, and the stored object is returned.
            accessor.result = common.ObjectType.Result(modifieddate)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same flow, for shared workspace links.
    ''' </summary>
    Public Class action_sharedworkspacelink_modifieddate
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacelink", attributes, OfficeSharedWorkspaceLinkType.Id, common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinkType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim target As Object = accessor.prev.result.Obj
            Dim modifieddate = target.ModifiedDate

            accessor.result = common.ObjectType.Result(modifieddate)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same flow, for shared workspace tasks.
    ''' </summary>
    Public Class action_sharedworkspacetask_modifieddate
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTaskType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim target As Object = accessor.prev.result.Obj
            Dim modifieddate = target.ModifiedDate

            accessor.result = common.ObjectType.Result(modifieddate)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
