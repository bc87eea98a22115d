' Maps the script element "Show" onto the Show method of three Office subjects: file dialogs,
' workflow tasks and workflow templates. InitializeMetadata registers one action per subject, each
' with no parameters. SubjectTypeIds lists the three type ids joined by commas. Each action's
' CanHandle accepts only its own subject type id, and its Execute calls Show late-bound and wraps
' whatever comes back as an integer result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class ShowResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' The three actions have identical Execute bodies. They differ only in the type id they
        ' accept and pass to the base constructor.
        Dim action_filedialog_show As New action_filedialog_show(0)
        _actions.Add(action_filedialog_show)

        Dim action_workflowtask_show As New action_workflowtask_show(0)
        _actions.Add(action_workflowtask_show)

        Dim action_workflowtemplate_show As New action_workflowtemplate_show(0)
        _actions.Add(action_workflowtemplate_show)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Show"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This is a comma-separated list: ids A, B and C give "A,B,C". It has to stay in step
            ' with the three actions registered in InitializeMetadata.
            Return OfficeFileDialogType.Id & "," & OfficeWorkflowTaskType.Id & "," & OfficeWorkflowTemplateType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' One result type covers all three subjects because every action wraps Show's return
            ' value as an integer.
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.show"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ShowResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "show"
        End Get
    End Property

    Public Class action_filedialog_show
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only file dialogs match here; workflow tasks and templates fall through to False and
            ' are left to their own actions.
            Select Case accessor.prev.result.TypeId
                Case OfficeFileDialogType.Id
                    Return True
            End Select

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim baseObj As Object = accessor.prev.result.Obj
            ' Show's return value is taken as Object and handed to IntegerType.Result, so any
            ' conversion to the script's integer type happens there, not here.
            Dim r As Object = baseObj.Show()
            accessor.result = cyrevan.script.common.IntegerType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_workflowtask_show
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtask", attributes, OfficeWorkflowTaskType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only workflow tasks match here; a file dialog or template returns False.
            Select Case accessor.prev.result.TypeId
                Case OfficeWorkflowTaskType.Id
                    Return True
            End Select

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim baseObj As Object = accessor.prev.result.Obj
            ' This is the same late-bound Show call as for file dialogs, and its return value is
            ' wrapped as an integer result.
            Dim r As Object = baseObj.Show()
            accessor.result = cyrevan.script.common.IntegerType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_workflowtemplate_show
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtemplate", attributes, OfficeWorkflowTemplateType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only workflow templates match here; the other two subjects return False.
            Select Case accessor.prev.result.TypeId
                Case OfficeWorkflowTemplateType.Id
                    Return True
            End Select

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim baseObj As Object = accessor.prev.result.Obj
            ' The late-bound Show call's return value is wrapped in the same way as in the other
            ' two actions.
            Dim r As Object = baseObj.Show()
            accessor.result = cyrevan.script.common.IntegerType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
