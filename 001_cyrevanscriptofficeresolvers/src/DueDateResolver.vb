' Resolves DueDate for two different subjects, a shared workspace task and a workflow task, each
' through its own nested action. The class is exported through MEF as an IElementResolver, and
' InitializeMetadata registers both actions. The engine can pick either one, because each action's
' CanHandle accepts only its own subject type id. The shared workspace task action supports
' reading and assigning, and returns a generic object result. The workflow task action only reads,
' and returns a date result. Both store their output on the shared accessor, mark it resolved and
' return it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class DueDateResolver
    Inherits AbstractOfficeResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.duedate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return DueDateResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "duedate"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' The actions are registered in this order: shared workspace task first, then workflow
        ' task. SubjectTypeIds and ResultTypeIds below list their ids in the same order.
        Dim actionsharedworkspacetask As New action_sharedworkspacetask_duedate(0)
        Me._actions.Add(actionsharedworkspacetask)
        Dim actionworkflowtask As New action_workflowtask_duedate(0)
        Me._actions.Add(actionworkflowtask)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DueDate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Both subject type ids are joined into one comma-separated string, shared workspace
            ' task first.
            Return OfficeSharedWorkspaceTaskType.Id & "," & OfficeWorkflowTaskType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result ids follow the same order as the subjects: ObjectType belongs to the
            ' shared workspace task action and DateType to the workflow task action.
            Return ObjectType.Id & "," & DateType.Id
        End Get
    End Property

    Public Class action_sharedworkspacetask_duedate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This action declares ObjectType as its output, not DateType, which matches the
            ' ObjectType.Result call in its get path.
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The two actions are kept apart by this check and the one in the workflow task
            ' action, since each accepts only its own subject type id.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTaskType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This action supports both reading and assigning, chosen by isSettingValue.
            If accessor.isSettingValue Then
                'set DueDate value
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim targetObj As Object = accessor.prev.result.Obj
                ' The script value is turned into a String with CStr and passed through
                ' ScriptUtils.UndoubleQuotes before this late-bound assignment. Any conversion to
                ' the property's own type happens at this assignment.
                targetObj.DueDate = value
                ' A set leaves the shared workspace task as the result so that chained access
                ' stays on the same task.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get DueDate value
                Dim targetObj As Object = accessor.prev.result.Obj
                Dim result As Object = targetObj.DueDate
                ' The value read is wrapped as a generic object result, not as a date.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_workflowtask_duedate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtask", attributes, OfficeWorkflowTaskType.Id, DateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a workflow task result from the previous step. accessor.prev must
            ' already be populated.
            If accessor.prev.result.TypeId = OfficeWorkflowTaskType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This action has no isSettingValue branch, so it always reads DueDate.
            Dim targetObj As Object = accessor.prev.result.Obj
            Dim result As Object = targetObj.DueDate
            ' The late-bound value goes to DateType.Result as Object, without a cast.
            accessor.result = DateType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
