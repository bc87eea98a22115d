' Lets scripts read and assign a window's DisplayRuler flag as a Boolean. InitializeMetadata adds
' one nested action to _actions, and that action takes part only when the preceding element
' evaluated to a window. Execute writes the flag on assignment, keeping the window as the result,
' and otherwise returns the flag as a Boolean. The trailing properties give the resolver's name,
' its window subject, its Boolean result, its id and its image key.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
''' <summary>
''' "window", ".DisplayRuler" -> Boolean
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayRulerResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                                       WINDOW                                       '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim action_window_displayruler = New action_window_displayruler(0)
        _actions.Add(action_window_displayruler)
    End Sub

    Public Class action_window_displayruler
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registered as "window", from an ExcelWindowType subject to a BooleanType result.
            MyBase.New("window", attributes, excel.ExcelWindowType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Any previous result not typed as a window is rejected.
            If accessor.prev.result.TypeId = excel.ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                      ByVal scope As Scope, ByVal context As ElementContext, _
                                      ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' On assignment, the Boolean passes through ScriptUtils.UndoubleQuotes and is
                ' written to the window held in the previous result.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim window = accessor.prev.result.Obj
                window.DisplayRuler = value
                ' The window, not the written value, is the step's result, so chaining continues
                ' on that window.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim window = accessor.prev.result.Obj
                Dim value = window.DisplayRuler
                ' On a read, the flag is wrapped with BooleanType.Result and the step is marked
                ' resolved.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayRuler"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Window is the only accepted subject, the same type id that CanHandle checks.
            Return ExcelWindowType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.displayruler"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayruler"
        End Get
    End Property
End Class
