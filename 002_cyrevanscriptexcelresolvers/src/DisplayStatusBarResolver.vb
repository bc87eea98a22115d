' Lets scripts read and set DisplayStatusBar on an Excel application object as a boolean element.
' The MEF export makes the class available as an IElementResolver. InitializeMetadata registers
' one action, and that action's CanHandle requires the previous result to be the application type.
' Execute then either assigns the property or wraps its current value. The override properties
' mirror the subject and result ids used by the action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplayStatusBarResolver
    Inherits AbstractExcelResolver

#Region "MEF Export"
    Protected Overrides Sub InitializeMetadata()
        Dim action_display_status_bar As New action_application_displaystatusbar(ResolverActionAttributes.None)
        ' Registers the action in the inherited _actions collection; no other action is added.
        _actions.Add(action_display_status_bar)
    End Sub
#End Region

#Region "actions"
    Public Class action_application_displaystatusbar
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The application id and boolean id passed here must stay aligned with SubjectTypeIds
            ' and ResultTypeIds.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Acceptance depends solely on the type id of the previous element's result.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' For a write, the value is read with BooleanVal and passed through UndoubleQuotes
                ' before it is assigned to DisplayStatusBar.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.DisplayStatusBar = value
                ' The setter returns the application result itself, not the new flag, so further
                ' member access applies to the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.DisplayStatusBar
                ' For a read, a False status bar yields BooleanType.Result(False).
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

#End Region

#Region "overrides"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayStatusBar"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Resolver id, also exposed through TypeId.
            Return "excel.displaystatusbar"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displaystatusbar"
        End Get
    End Property

#End Region

End Class
