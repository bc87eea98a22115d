' Serves the DisplayRightToLeft property for three kinds of subject: a list object, a window and a
' worksheet. InitializeMetadata registers one nested action for each subject type. Each CanHandle
' compares the previous result's TypeId with its own subject id, so for a given subject at most
' one of the three actions matches. The window and worksheet actions both read and write the flag.
' The list object action has no assignment branch: its Execute reads the flag whatever
' isSettingValue holds. SubjectTypeIds joins the three subject ids, and the result is Boolean for
' each of them.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' "listobject", "window", "worksheet", ".displayrighttoleft" -> Boolean
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayRightToLeftResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' The three actions are added in the order list object, window, worksheet. Their CanHandle
    ''' tests are on distinct type ids, so the order does not decide which action handles a given
    ''' subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                                      LIST OBJECT                                   '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim action_listobject_displayrighttoleft = New action_listobject_displayrighttoleft(0)
        _actions.Add(action_listobject_displayrighttoleft)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                                       WINDOW                                       '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim action_window_displayrighttoleft = New action_window_displayrighttoleft(0)
        _actions.Add(action_window_displayrighttoleft)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                                     WORKSHEET                                      '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim action_worksheet_displayrighttoleft = New action_worksheet_displayrighttoleft(0)
        _actions.Add(action_worksheet_displayrighttoleft)
    End Sub

    Public Class action_listobject_displayrighttoleft
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Element name "listobject", from an ExcelListObjectType subject to a BooleanType
            ' result.
            MyBase.New("listobject", attributes, excel.ExcelListObjectType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Matches only when the previous element resolved to a list object.
            If accessor.prev.result.TypeId = excel.ExcelListObjectType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' No isSettingValue check is made here. A step routed to this action always reads
            ' DisplayRightToLeft from the list object and returns it as a Boolean result, marked
            ' resolved.
            Dim listobject = accessor.prev.result.Obj
            Dim val = listobject.DisplayRightToLeft
            accessor.result = BooleanType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_window_displayrighttoleft
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Element name "window", with an ExcelWindowType subject and a Boolean result.
            MyBase.New("window", attributes, excel.ExcelWindowType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed as a window.
            If accessor.prev.result.TypeId = excel.ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                      ByVal scope As Scope, ByVal context As ElementContext, _
                                      ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Assigning: the value is passed through ScriptUtils.UndoubleQuotes, then set on
                ' the window taken from the previous result.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim window = accessor.prev.result.Obj
                window.DisplayRightToLeft = value
                ' The window stays the result after a write, so later steps in the expression
                ' still refer to that window.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim window = accessor.prev.result.Obj
                ' Reading: the window's flag is wrapped with BooleanType.Result.
                Dim value = window.DisplayRightToLeft
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheet_displayrighttoleft
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Element name "worksheet", with an ExcelWorksheetType subject and a Boolean result.
            MyBase.New("worksheet", attributes, excel.ExcelWorksheetType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Takes the step only when the preceding element produced a worksheet.
            If accessor.prev.result.TypeId = excel.ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                      ByVal scope As Scope, ByVal context As ElementContext, _
                                      ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Assigning: the value goes through ScriptUtils.UndoubleQuotes and is set on the
                ' worksheet from the previous step.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim worksheet = accessor.prev.result.Obj
                worksheet.DisplayRightToLeft = value
                ' After a write, the worksheet result is passed on unchanged rather than the
                ' Boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim worksheet = accessor.prev.result.Obj
                Dim value = worksheet.DisplayRightToLeft
                ' Reading wraps the sheet's current flag as a Boolean result.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayRightToLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Three comma-separated subject ids, one per registered action. The list must change
            ' together with the actions added in InitializeMetadata.
            Return ExcelListObjectType.Id & "," & _
                   ExcelWindowType.Id & "," & _
                   ExcelWorksheetType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.displayrighttoleft"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayrighttoleft"
        End Get
    End Property
End Class
