' Exposes the State property of a command-bar button object to scripts through a MEF-exported
' resolver, taking the object from the previous step of an element access. InitializeMetadata adds
' a single action to the inherited _actions list. That action's CanHandle matches on
' OfficeCommandBarButtonType.Id, and its Execute reads or writes State late-bound, wrapping reads
' as OfficeMsoButtonStateType results.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class StateResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionClass As action_commandbarbutton_state

        actionClass = New action_commandbarbutton_state(ResolverActionAttributes.None)
        _actions.Add(actionClass)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "State"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarButtonType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoButtonStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.state"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "state"
        End Get
    End Property

    Public Class action_commandbarbutton_state : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, OfficeMsoButtonStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only for an exact match of the previous result's type id; every other
            ' type id, including those of other Office objects, is declined.
            Dim typeId As String = accessor.prev.result.typeId

            If typeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                ' The value is taken through AnyVal rather than a typed getter and then through
                ' ScriptUtils.UndoubleQuotes; State receives that string, and any conversion is
                ' left to the late-bound assignment.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound call: if the wrapped object has no State member, the failure surfaces
                ' at run time, not at compile time.
                obj.State = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.State
                ' The value read is wrapped in OfficeMsoButtonStateType.Result as returned, with
                ' no conversion done here.
                accessor.result = OfficeMsoButtonStateType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
