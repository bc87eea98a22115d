' Exposes the command bars' LargeButtons flag to scripts for both reading and assignment.
' InitializeMetadata registers a single action that claims any step whose previous result is a
' command-bars object. Its Execute branches on accessor.isSettingValue. A set writes the flag and
' leaves the command bars as the step's result. A read returns the flag wrapped as a Boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

''' <summary>
''' Get LargeButtons Setting
''' </summary>
<Export(GetType(IElementResolver))>
Public Class LargeButtonsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        'commandbars
        '[largebuttons]
        '[largebuttons=bool]
        Dim action_commandbars_largebuttons _
            = New action_commandbars_largebuttons(ResolverActionAttributes.None)
        ' No parameters are added, so the read and assignment forms both go through this one
        ' action.
        _actions.Add(action_commandbars_largebuttons)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LargeButtons"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.largebuttons"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "largebuttons"
        End Get
    End Property

    Public Class action_commandbars_largebuttons
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares command bars as the subject type and Boolean as the result type, matching
            ' the resolver's type id lists.
            MyBase.New("commandbars", attributes,
                OfficeCommandBarsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) _
            As Boolean

            ' Only the previous result's type id is checked; the resolver, scope and context
            ' arguments go unused.
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id _
            Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The new value is read as BooleanVal and passed through
                ' ScriptUtils.UndoubleQuotes before it is assigned to the subject.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.LargeButtons = value
                ' Setting keeps the command bars object as the result, so largebuttons=true
                ' evaluates to the command bars, not to True.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.LargeButtons
                ' Reading wraps the current flag as a Boolean result.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function

    End Class

End Class
