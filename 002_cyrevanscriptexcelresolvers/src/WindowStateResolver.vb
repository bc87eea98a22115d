' Reads or assigns the WindowState of either an Excel application or an Excel window from a
' script. InitializeMetadata registers two nested actions, one for each subject type listed in
' SubjectTypeIds. Each action checks the previous chain result's type id in CanHandle before
' Execute touches its object. Execute branches on accessor.isSettingValue: a write assigns the
' unquoted script value and keeps the subject as the result, while a read wraps the current state
' in the XlWindowState type.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class WindowStateResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Actions are added in the same order as the ids in SubjectTypeIds: application first,
        ' then window.
        Dim action1 As New action_application_windowstate([ResolverActionAttributes].Readonly)
        Me._actions.Add(action1)
        Dim action2 As New action_window_windowstate([ResolverActionAttributes].Readonly)
        Me._actions.Add(action2)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "WindowState"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-separated list of subject ids; each entry has a matching action added in
            ' InitializeMetadata.
            Return ExcelApplicationType.Id & "," & ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlWindowStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.windowstate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "windowstate"
        End Get
    End Property

    Public Class action_application_windowstate
        Inherits ElementResolverAction
        Public Sub New(attributes As [ResolverActionAttributes])
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelXlWindowStateType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming AnyVal is run through ScriptUtils.UndoubleQuotes and then handed to
                ' the application's WindowState as a String.
                Dim value_str As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim subject_obj = accessor.prev.result.Obj
                subject_obj.WindowState = value_str
                ' After a write the result stays the subject itself, not a state value, so a
                ' following step in the chain still works on the same application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject_obj = accessor.prev.result.Obj
                Dim result_obj = subject_obj.WindowState

                ' Wrapping with ExcelXlWindowStateType.Result gives the read result the type id
                ' declared in ResultTypeIds.
                accessor.result = ExcelXlWindowStateType.Result(result_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_window_windowstate
        Inherits ElementResolverAction
        Public Sub New(attributes As [ResolverActionAttributes])
            MyBase.New("window", attributes, ExcelWindowType.Id, ExcelXlWindowStateType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same check as the application action but against the window type id, so each action
            ' accepts a different subject type.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value_str As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim subject_obj = accessor.prev.result.Obj
                subject_obj.WindowState = value_str
                ' Same write path as the application action: the window object remains the chain's
                ' result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject_obj = accessor.prev.result.Obj
                Dim result_obj = subject_obj.WindowState

                accessor.result = ExcelXlWindowStateType.Result(result_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
