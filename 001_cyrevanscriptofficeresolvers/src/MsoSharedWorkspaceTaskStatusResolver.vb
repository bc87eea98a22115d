' Resolves the script name MsoSharedWorkspaceTaskStatus, applied to an Office subject, to a result
' typed as the shared workspace task status type, and is exported through MEF as an
' IElementResolver. InitializeMetadata adds one nested action to the inherited _actions list. Its
' CanHandle admits only parameterless accessors, and its Execute builds a Result that holds just
' the status type id, stores it on the accessor and sets the resolved flag. The five status member
' resolvers take this resolver's result type id as their subject type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoSharedWorkspaceTaskStatusResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Initialize resolver actions metadata
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Attributes value 0 matches the priority type resolver; the member constants use 128.
        Dim action1 = New action_noparam(0)
        _actions.Add(action1)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoSharedWorkspaceTaskStatus"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoSharedWorkspaceTaskStatusType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msosharedworkspacetaskstatus"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msosharedworkspacetaskstatus"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result type ids given here repeat SubjectTypeIds and ResultTypeIds of
            ' the outer class, so both must be changed together.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoSharedWorkspaceTaskStatusType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No value is attached; TypeId alone identifies what was resolved.
            Dim result As Result = New Result
            result.TypeId = OfficeMsoSharedWorkspaceTaskStatusType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
