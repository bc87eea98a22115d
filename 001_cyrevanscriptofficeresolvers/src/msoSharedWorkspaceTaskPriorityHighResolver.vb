' Resolves msoSharedWorkspaceTaskPriorityHigh, applied to a subject of the shared workspace task
' priority type, to the integer constant 1, and is exported through MEF as an IElementResolver.
' InitializeMetadata registers one parameterless action whose subject and result type ids match
' this class's SubjectTypeIds and ResultTypeIds. CanHandle accepts the call only when the accessor
' has no parameters. Execute ignores the resolver, scope and context arguments, stores the
' constant in the accessor, sets its resolved flag and returns that same Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoSharedWorkspaceTaskPriorityHighResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Initialize resolver actions metadata
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(128)
        _actions.Add(action1)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoSharedWorkspaceTaskPriorityHigh"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoSharedWorkspaceTaskPriorityType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is the priority type's id, a dot, and the lowercased Name.
            Return "office.msosharedworkspacetaskpriority.msosharedworkspacetaskpriorityhigh"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoSharedWorkspaceTaskPriorityType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No parameter check here; a call with arguments is refused only by CanHandle.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
