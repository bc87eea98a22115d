' Returns the Controls collection of a command bar or a command bar popup as a CommandBarControls
' result. The MEF IElementResolver export makes the class discoverable. InitializeMetadata
' registers one nested action per subject type. Both actions run the same read, replacing the
' previous step's result with the wrapped collection, and they differ only in the subject type
' their CanHandle accepts.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ControlsResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Two actions are needed because each one's CanHandle matches a single subject type id.
    ''' Command bars and popups both expose Controls, so one action covers each.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbar_controls As New action_commandbar_controls(0)
        _actions.Add(action_commandbar_controls)
        Dim action_commandbarpopup_controls As New action_commandbarpopup_controls(0)
        _actions.Add(action_commandbarpopup_controls)

    End Sub

    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Controls"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Two subject types are listed, comma-separated, matching the two registered actions.
            Return OfficeCommandBarType.Id & "," & OfficeCommandBarPopupType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' A single result type is listed because both actions produce the same
            ' CommandBarControls result.
            Return OfficeCommandBarControlsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.controls"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "controls"
        End Get
    End Property

    Public Class action_commandbar_controls
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, OfficeCommandBarControlsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a command bar from the previous step; a popup goes to the second
            ' action.
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' This is read-only: Controls is fetched from the command bar and wrapped as a
            ' CommandBarControls result. That result replaces the previous one, so the next step
            ' works on the collection.
            Dim subj = accessor.prev.result.Obj
            Dim res = subj.Controls
            accessor.result = OfficeCommandBarControlsType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_commandbarpopup_controls
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, OfficeCommandBarControlsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a command bar popup; a plain command bar is handled by the action
            ' above.
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' This runs the same read as the command bar action, but on the popup object. It wraps
            ' Controls with the same result type and marks the accessor resolved.
            Dim subj = accessor.prev.result.Obj
            Dim res = subj.Controls
            accessor.result = OfficeCommandBarControlsType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
