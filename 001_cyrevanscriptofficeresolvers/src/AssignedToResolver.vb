' Exposes the AssignedTo property as a script element for two Office subject types, shared
' workspace tasks and workflow tasks, exported through MEF as an IElementResolver.
' InitializeMetadata registers one action per subject type. Each action's CanHandle checks the
' previous result's type id against its own single type, so for a given step at most one of them
' accepts. The shared workspace action both reads and assigns the property, while the workflow
' action only reads it. Reads wrap the value as a string result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' AssignedTo-property Element resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AssignedToResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Initialize meta-data
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_sharedworkspacetask_assignedto As New action_sharedworkspacetask_assignedto((0))
        _actions.Add(action_sharedworkspacetask_assignedto)
        ' There are two separate actions because each checks a single subject type id. Adding a
        ' subject type means adding another action here and extending SubjectTypeIds.
        Dim action_workflowtask_assignedto As New action_workflowtask_assignedto((0))
        _actions.Add(action_workflowtask_assignedto)

    End Sub

    ''' <summary>
    ''' Gets Element name.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AssignedTo"
        End Get
    End Property

    ''' <summary>
    ''' Gets Type Ids of the Subject accepted by this Resolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the two subject type ids with a comma, giving one string of the form
            ' "<workspace task id>,<workflow task id>"; this order matches the order in which the
            ' actions are added.
            Return OfficeSharedWorkspaceTaskType.Id & "," & OfficeWorkflowTaskType.Id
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
            Return "office.assignedto"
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
            Return "assignedto"
        End Get
    End Property

    ''' <summary>
    ''' Define action(s) for sharedworkspacetask
    ''' </summary>
    Public Class action_sharedworkspacetask_assignedto
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevType = accessor.prev.result.TypeId
            If prevType = OfficeSharedWorkspaceTaskType.Id Then Return True

            'This accessor AssignedTo cannot handle it.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue selects between assignment and read; both branches mark the accessor
            ' resolved.
            If accessor.isSettingValue Then
                ' The assigned value comes from the accessor's string form, passed through
                ' ScriptUtils.UndoubleQuotes before it reaches the task object.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.AssignedTo = value
                ' After an assignment the step's result is the task itself, not the string. The
                ' chain therefore keeps a shared workspace task type id rather than StringType.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim res = obj.AssignedTo
                accessor.result = StringType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function


    End Class

    ''' <summary>
    ''' Define action(s) for workflowtask
    ''' </summary>
    Public Class action_workflowtask_assignedto
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtask", attributes, OfficeWorkflowTaskType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevType = accessor.prev.result.TypeId
            If prevType = OfficeWorkflowTaskType.Id Then Return True

            'This accessor AssignedTo cannot handle it.
            Return False
        End Function

        ''' <summary>
        ''' This Execute has no isSettingValue branch. Every call reads AssignedTo from the workflow
        ''' task and wraps it with StringType.Result, even when the accessor carries a value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim res = obj.AssignedTo
            accessor.result = StringType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class
