' Reads the Connected state of a shared workspace object and hands it to the script as a Boolean
' result. The MEF IElementResolver export makes the class discoverable. InitializeMetadata
' registers a single nested action. That action's CanHandle filters on the previous step's result
' type, and its Execute replaces the accessor's result with the Boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ConnectedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_sharedworkspace_connected As New action_sharedworkspace_connected(0)
        _actions.Add(action_sharedworkspace_connected)

    End Sub

    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Connected"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSharedWorkspaceType.Id
        End Get
    End Property


    ''' <summary>
    ''' The Boolean type id here is the same result type the nested action passes to its base
    ''' constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.connected"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "connected"
        End Get
    End Property

    Public Class action_sharedworkspace_connected
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only for a shared workspace coming from the previous step; any other
            ' result type is declined.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' This method has no assignment branch, so every call reads Connected, whatever the
            ' accessor's isSettingValue flag is. The previous result is then replaced by the
            ' wrapped Boolean, so a following step works on that value and not on the workspace.
            Dim subj = accessor.prev.result.Obj
            Dim res = subj.Connected
            accessor.result = BooleanType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
