' Lets scripts read and write DisplayOutline as a Boolean on two kinds of subject: a window and a
' worksheet view. InitializeMetadata registers one nested action per subject type in the inherited
' _actions list. Each action's CanHandle accepts a step only when the previous result has its own
' subject type id, so for any given subject at most one of the two actions matches. Execute then
' either assigns the value or reads it back. SubjectTypeIds lists both subject ids, matching the
' two registered actions.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' "window", "worksheetview", ".DisplayOutline" -> Boolean
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayOutlineResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Both actions go into _actions here. Because their CanHandle checks test different type ids,
    ''' the order of the two Add calls does not change which one handles a window or a worksheet
    ''' view.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                                       WINDOW                                       '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim action_window_displayoutline = New action_window_displayoutline(0)
        _actions.Add(action_window_displayoutline)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                                  WORKSHEETVIEW                                     '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim action_worksheetview_displayoutline = New action_worksheetview_displayoutline(0)
        _actions.Add(action_worksheetview_displayoutline)
    End Sub

    Public Class action_window_displayoutline
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registered under "window". The subject is ExcelWindowType and the result is
            ' BooleanType.
            MyBase.New("window", attributes, excel.ExcelWindowType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Matches only when the preceding element evaluated to a window object.
            If accessor.prev.result.TypeId = excel.ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                      ByVal scope As Scope, ByVal context As ElementContext, _
                                      ByVal accessor As ElementAccessor) As Object
            ' Setting path: the Boolean from the script is passed through
            ' ScriptUtils.UndoubleQuotes, then assigned to DisplayOutline on the window taken from
            ' the previous result.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim window = accessor.prev.result.Obj
                window.DisplayOutline = value
                ' The window result is handed on unchanged, so the expression keeps the window as
                ' its current subject. Setting resolved marks this step as handled.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim window = accessor.prev.result.Obj
                Dim value = window.DisplayOutline
                ' Getting path: the window's current DisplayOutline is wrapped by
                ' BooleanType.Result before it becomes the step's result.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheetview_displayoutline
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same shape as the window action, but registered under "worksheetview" with
            ' ExcelWorksheetViewType as the subject.
            MyBase.New("worksheetview", attributes, excel.ExcelWorksheetViewType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Accepts the step only after an element that produced a worksheet view. A window
            ' result is left to the other action.
            If accessor.prev.result.TypeId = excel.ExcelWorksheetViewType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                      ByVal scope As Scope, ByVal context As ElementContext, _
                                      ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is passed through ScriptUtils.UndoubleQuotes and written to the
                ' worksheet view. The view itself then stays the result, as in the window case.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim worksheetview = accessor.prev.result.Obj
                worksheetview.DisplayOutline = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim worksheetview = accessor.prev.result.Obj
                ' Reads the view's flag and returns it as a Boolean-typed result.
                Dim value = worksheetview.DisplayOutline
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayOutline"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-separated list of accepted subject type ids, one per registered action. With
            ' an action added or removed, this string has to change in step.
            Return ExcelWindowType.Id & "," & _
                 ExcelWorksheetViewType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shadows the base Id with this resolver's own identifier, which TypeId returns for instances.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.displayoutline"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayoutline"
        End Get
    End Property
End Class
