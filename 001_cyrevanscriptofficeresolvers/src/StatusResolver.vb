' Resolves a Status member for two kinds of Office object, a shared-workspace task and a sync
' object, each handled by its own action registered in InitializeMetadata. Each action's CanHandle
' tests the previous step's result type id against its own subject type, and its Execute works on
' the wrapped object through late binding. The task action supports both reading and writing,
' while the sync action only reads. Each action wraps reads in its own result type, so the same
' script name yields a task-status or a sync-status value depending on the subject.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class StatusResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionClass As action_sharedworkspacetask_status

        actionClass = New action_sharedworkspacetask_status(ResolverActionAttributes.None)
        _actions.Add(actionClass)

        Dim actionClass2 As action_sync_status
        actionClass2 = New action_sync_status(ResolverActionAttributes.None)
        _actions.Add(actionClass2)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Status"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-separated list whose positions pair with ResultTypeIds: the first subject id
            ' goes with the first result id, just as the two action constructors below pair them.
            Return OfficeSharedWorkspaceTaskType.Id & "," & OfficeSyncType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoSharedWorkspaceTaskStatusType.Id & "," & OfficeMsoSyncStatusTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.status"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "status"
        End Get
    End Property

    Public Class action_sharedworkspacetask_status : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, OfficeMsoSharedWorkspaceTaskStatusType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim typeId As String = accessor.prev.result.typeId

            If typeId = OfficeSharedWorkspaceTaskType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' A write passes AnyVal through ScriptUtils.UndoubleQuotes and assigns the resulting
            ' string to Status. The previous result is then handed back, so the step still points
            ' at the same task object.
            If (accessor.isSettingValue) Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.Status = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Status
                ' Task reads are wrapped as OfficeMsoSharedWorkspaceTaskStatusType results, the
                ' first entry of ResultTypeIds.
                accessor.result = OfficeMsoSharedWorkspaceTaskStatusType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_sync_status : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sync", attributes, OfficeSyncType.Id, OfficeMsoSyncStatusTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Example: a previous result typed OfficeSyncType.Id passes this test, and its Status
            ' is then read and wrapped as an OfficeMsoSyncStatusTypeType result.
            Dim typeId As String = accessor.prev.result.typeId

            If typeId = OfficeSyncType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' There is no isSettingValue branch: every call reads Status, so this action never
            ' changes the sync object.
            Dim obj As Object = accessor.prev.result.Obj
            Dim val As Object = obj.Status
            accessor.result = OfficeMsoSyncStatusTypeType.Result(val)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
