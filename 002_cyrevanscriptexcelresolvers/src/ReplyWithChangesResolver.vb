' Maps the workbook's ReplyWithChanges call onto a script element that takes zero or one argument.
' The single action is registered with one declared parameter, ShowMessage, and Execute picks the
' call form from how many parameters the accessor actually carries. Unlike ReplyAll and Reply, it
' passes the previous workbook result through as its own result rather than an empty one.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class ReplyWithChangesResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ReplyWithChanges"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.replywithchanges"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "replywithchanges"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_replywithchanges = New action_workbook_replywithchanges(0)
        action_workbook_replywithchanges.Add(New ElementResolverParameter("ShowMessage", ObjectType.Id, False))
        _actions.Add(action_workbook_replywithchanges)
    End Sub
    Public Class action_workbook_replywithchanges
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Branches on the accessor's own parameter count. A count other than zero or one
            ' matches neither branch, so resolved is not set here and whatever accessor.result
            ' already held is returned.
            If accessor.Has0Params Then
                Dim wb As Object = accessor.prev.result.Obj
                wb.ReplyWithChanges()
                ' Reusing prev.result lets a following element keep working on the same workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim wb As Object = accessor.prev.result.Obj
                ' The raw accessor parameter is parsed by ScriptUtils first, and the parsed value
                ' goes straight to the late-bound ReplyWithChanges call.
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                wb.ReplyWithChanges(arg1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
