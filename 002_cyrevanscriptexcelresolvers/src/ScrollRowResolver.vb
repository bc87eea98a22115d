' Exposes the ScrollRow value of an Excel pane or window to scripts as an integer that can be read
' or assigned. The class is exported as an IElementResolver and registers two actions, one per
' subject type, with both ids listed in SubjectTypeIds. Each action's CanHandle compares the
' preceding result's type id with its own subject type. The matching action's Execute then reads
' ScrollRow into an integer result, or writes it and passes the subject on.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.uia.office

<Export(GetType(IElementResolver))>
Public Class ScrollRowResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The pane and window actions are identical apart from the subject type id they test and
        ' declare.
        _actions.Add(New action_pane_scrollrow(0))
        _actions.Add(New action_window_scrollrow(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ScrollRow"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The comma-joined pair matches the two actions registered in InitializeMetadata.
            Return ExcelPaneType.Id & "," & ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.scrollrow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "scrollrow"
        End Get
    End Property

#Region "actions"
    Class action_pane_scrollrow
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pane", attributes, ExcelPaneType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPaneType.Id Then
                Return True
            End If
            Return False
        End Function

        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming integer is converted to its decimal text, so 40 becomes "40", and
                ' that string is assigned to ScrollRow. Any conversion back to a number happens in
                ' the assignment on the pane.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim obj = accessor.prev.result.Obj ' should be Pane object
                obj.ScrollRow = value
                ' After a write, the pane rather than the row number becomes the result, so
                ' chained members keep a pane subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj ' should be Pane object
                Dim result = obj.ScrollRow
                ' A read wraps the current ScrollRow, Excel's number of the top visible row, in an
                ' integer result.
                accessor.result = IntegerType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Class action_window_scrollrow
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Same text conversion as the pane action, applied to the window's ScrollRow.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim obj = accessor.prev.result.Obj ' should be Window object
                obj.ScrollRow = value
                ' The window is handed on as the result after assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj ' should be Window object
                Dim result = obj.ScrollRow
                ' Reading returns the window's ScrollRow as an integer result; both branches set
                ' resolved before returning accessor.result.
                accessor.result = IntegerType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region

End Class
