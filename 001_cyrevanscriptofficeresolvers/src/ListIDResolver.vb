Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exports, through MEF, an element resolver that reads ListID from an office workflow task subject
''' and yields it as a string result. The resolver declares workflow task as its subject type and
''' string as its result type. It registers its single nested action when metadata is initialized.
''' That action accepts an accessor only when the previous step's result carries the workflow task
''' type id. It then reads that result's object, stores the wrapped value on the accessor and marks
''' the accessor resolved.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ListIDResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub
    ''' <summary>
    ''' The only action, so ListID is reachable only from a workflow task result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_workflowtask_listid As New action_workflowtask_listid(ResolverActionAttributes.None)
        Me._actions.Add(action_workflowtask_listid)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ListID"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeWorkflowTaskType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Shared, so callers can name this resolver without an instance; TypeId returns this
            ' same value, keeping the two equal.
            Return "office.listid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ListIDResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "listid"
        End Get
    End Property

    Public Class action_workflowtask_listid
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Names the action "workflowtask" and maps the workflow task type id to the string
            ' type id, the same pair as SubjectTypeIds and ResultTypeIds.
            MyBase.New("workflowtask", attributes, OfficeWorkflowTaskType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is compared; its object is not inspected
            ' here.
            If accessor.prev.result.TypeId = OfficeWorkflowTaskType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Read-only: isSettingValue is not checked, so every call reads.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject, obj As Object
            subject = accessor.prev.result.Obj
            ' Late-bound read on Object; a subject lacking ListID fails here at run time.
            obj = subject.ListID
            ' Wrapped as a StringType result, matching ResultTypeIds.
            accessor.result = StringType.Result(obj)
            ' The value is both kept on the accessor and returned, so the caller can read either.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
