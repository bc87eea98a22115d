' Exposes the creator and the creation date of shared workspace files, links and tasks, and of
' workflow tasks, to scripts through two exported resolvers. Each resolver registers one action
' per subject type in InitializeMetadata and lists the same four type ids as its subjects.
' Dispatch is left to the actions' CanHandle, which compares the previous step's result type with
' that action's own subject type. Execute then reads the property late-bound from the previous
' result's object and wraps it: the creator as a string, and the date as an object value, except
' for workflow tasks, where it becomes a date value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region " from SharedWorkspaceFile"

' 创建人字符串，该文件是在哪台计算机上、哪个账户上创建的
<Export(GetType(IElementResolver))> _
Public Class CreatedByResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action is registered for each of the four subject types. Each CanHandle tests a
    ''' different type id, so as long as those ids differ at most one action accepts a given step,
    ''' and the order of these Add calls does not change the outcome.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' from SharedWorkspaceFile.CreatedBy
        Dim action_sharedworkspacefile_createdby As New action_sharedworkspacefile_createdby(ResolverActionAttributes.None)
        _actions.Add(action_sharedworkspacefile_createdby)

        ' from SharedWorkspaceLink.CreatedBy
        Dim action_sharedworkspacelink_createdby As New action_sharedworkspacelink_createdby(ResolverActionAttributes.None)
        _actions.Add(action_sharedworkspacelink_createdby)

        ' from SharedWorkspaceTask.CreatedBy
        Dim action_sharedworkspacetask_createdby As New action_sharedworkspacetask_createdby(ResolverActionAttributes.None)
        _actions.Add(action_sharedworkspacetask_createdby)

        ' from WorkflowTask.CreatedBy
        Dim action_workflowtask_createdby As New action_workflowtask_createdby(ResolverActionAttributes.None)
        _actions.Add(action_workflowtask_createdby)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Both resolvers in this file take their Name and ImageKeys from the property they
            ' read, with ImageKeys in lower case.
            Return "CreatedBy"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-separated list of the four subject ids, in the same order as the actions are
            ' added above; each entry is the subject id one of the nested actions passes to its
            ' base constructor.
            Return OfficeSharedWorkspaceFileType.Id & "," & OfficeSharedWorkspaceLinkType.Id & "," & OfficeSharedWorkspaceTaskType.Id & "," & OfficeWorkflowTaskType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' A single result id is enough because every CreatedBy action converts its value with
            ' CStr and wraps it as StringType.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.createdby"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "createdby"
        End Get
    End Property

    ' from SharedWorkspaceFile.CreatedBy
    Public Class action_sharedworkspacefile_createdby
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the subject type id, here the shared workspace file
            ' type, and the result type id, here StringType, which matches the wrapping done in
            ' Execute.
            MyBase.New("sharedworkspacefile", attributes, OfficeSharedWorkspaceFileType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts the step only when the value before it is a shared workspace file; steps on
            ' a link, a task or a workflow task fall to the sibling actions.
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceFileType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No arguments are read: CreatedBy is fetched as a property, so any parameters on the
            ' script step are ignored rather than rejected.
            Dim theSharedWorkspaceFile As Object = accessor.prev.result.Obj
            ' Late-bound property read on an Object; a subject without CreatedBy fails here at run
            ' time.
            Dim theResultObj As Object = theSharedWorkspaceFile.CreatedBy
            ' CStr converts the returned value before wrapping; a value with no String conversion
            ' throws InvalidCastException at this point.
            accessor.result = StringType.Result(CStr(theResultObj))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' from SharedWorkspaceLink.CreatedBy
    Public Class action_sharedworkspacelink_createdby
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same pattern as the file action, keyed on the shared workspace link type and again
            ' declaring StringType as result.
            MyBase.New("sharedworkspacelink", attributes, OfficeSharedWorkspaceLinkType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceLinkType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim theSharedWorkspaceLink As Object = accessor.prev.result.Obj
            ' Read late-bound from the link object; as in the other CreatedBy actions, step
            ' parameters play no part.
            Dim theResultObj As Object = theSharedWorkspaceLink.CreatedBy
            accessor.result = StringType.Result(CStr(theResultObj))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' from SharedWorkspaceTask.CreatedBy
    Public Class action_sharedworkspacetask_createdby
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed on the shared workspace task type, with StringType declared as result.
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceTaskType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim theSharedWorkspaceTask As Object = accessor.prev.result.Obj
            ' Read late-bound from the task object, then converted with CStr exactly like the file
            ' and link cases.
            Dim theResultObj As Object = theSharedWorkspaceTask.CreatedBy
            accessor.result = StringType.Result(CStr(theResultObj))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' from WorkflowTask.CreatedBy
    Public Class action_workflowtask_createdby
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed on the workflow task type; this action completes the four subject ids listed
            ' in SubjectTypeIds.
            MyBase.New("workflowtask", attributes, OfficeWorkflowTaskType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeWorkflowTaskType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim theWorkflowTask As Object = accessor.prev.result.Obj
            Dim theResultObj As Object = theWorkflowTask.CreatedBy
            ' The string conversion here is the same as in the three shared workspace actions, so
            ' all four give a StringType result.
            accessor.result = StringType.Result(CStr(theResultObj))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

' 创建日期、时间
<Export(GetType(IElementResolver))> _
Public Class CreatedDateResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Mirrors the CreatedBy resolver: four actions, one per subject type, selected at run time by
    ''' comparing the previous result's TypeId.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' from SharedWorkspaceFile.CreatedDate
        Dim action_sharedworkspacefile_createddate As New action_sharedworkspacefile_createddate(ResolverActionAttributes.None)
        _actions.Add(action_sharedworkspacefile_createddate)

        ' from SharedWorkspaceLink.CreatedDate
        Dim action_sharedworkspacelink_createddate As New action_sharedworkspacelink_createddate(ResolverActionAttributes.None)
        _actions.Add(action_sharedworkspacelink_createddate)

        ' from SharedWorkspaceTask.CreatedDate
        Dim action_sharedworkspacetask_createddate As New action_sharedworkspacetask_createddate(ResolverActionAttributes.None)
        _actions.Add(action_sharedworkspacetask_createddate)

        ' from WorkflowTask.CreatedDate
        Dim action_workflowtask_createddate As New action_workflowtask_createddate(ResolverActionAttributes.None)
        _actions.Add(action_workflowtask_createddate)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CreatedDate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same four subject ids, in the same order as in the CreatedBy resolver.
            Return OfficeSharedWorkspaceFileType.Id & "," & OfficeSharedWorkspaceLinkType.Id & "," & OfficeSharedWorkspaceTaskType.Id & "," & OfficeWorkflowTaskType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Two result ids are listed because the file, link and task actions wrap the date as
            ' ObjectType while the workflow task action wraps it as DateType. For example,
            ' CreatedDate on a workflow task yields a DateType result, while the same property on
            ' a link yields an ObjectType result.
            Return ObjectType.Id & "," & DateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.createddate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "createddate"
        End Get
    End Property

    ' from SharedWorkspaceFile.CreatedDate
    Public Class action_sharedworkspacefile_createddate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares ObjectType as result, which matches the ObjectType.Result wrapping in
            ' Execute.
            MyBase.New("sharedworkspacefile", attributes, OfficeSharedWorkspaceFileType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceFileType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim theSharedWorkspaceFile As Object = accessor.prev.result.Obj
            ' The value is passed on without conversion, so later steps receive whatever the file
            ' object returns, wrapped as a plain object.
            Dim theResultObj As Object = theSharedWorkspaceFile.CreatedDate
            accessor.result = ObjectType.Result(theResultObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ' from SharedWorkspaceLink.CreatedDate
    Public Class action_sharedworkspacelink_createddate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed on the shared workspace link type; like the file action, it declares and
            ' produces an ObjectType result.
            MyBase.New("sharedworkspacelink", attributes, OfficeSharedWorkspaceLinkType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceLinkType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim theSharedWorkspaceLink As Object = accessor.prev.result.Obj
            Dim theResultObj As Object = theSharedWorkspaceLink.CreatedDate
            ' No date conversion is done here, so the link's value keeps its run-time type inside
            ' the ObjectType wrapper.
            accessor.result = ObjectType.Result(theResultObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ' from SharedWorkspaceTask.CreatedDate
    Public Class action_sharedworkspacetask_createddate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed on the shared workspace task type, with ObjectType as the declared result.
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceTaskType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim theSharedWorkspaceTask As Object = accessor.prev.result.Obj
            Dim theResultObj As Object = theSharedWorkspaceTask.CreatedDate
            ' Wrapped as ObjectType, unlike the workflow task case below, so a following step sees
            ' a different TypeId depending on which subject the date came from.
            accessor.result = ObjectType.Result(theResultObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ' from WorkflowTask.CreatedDate
    Public Class action_workflowtask_createddate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The only action in this resolver that declares DateType as result; Execute wraps
            ' with DateType.Result to match.
            MyBase.New("workflowtask", attributes, OfficeWorkflowTaskType.Id, DateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeWorkflowTaskType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim theWorkflowTask As Object = accessor.prev.result.Obj
            Dim theResultObj As Object = theWorkflowTask.CreatedDate
            ' DateType.Result receives the late-bound value as Object; this method does no
            ' explicit conversion before wrapping it.
            accessor.result = DateType.Result(theResultObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region
