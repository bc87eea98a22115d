' Exposes a workbook's ReplyAll call to scripts as an element named ReplyAll. The class is
' exported through MEF as an IElementResolver, so a composition container can discover it.
' InitializeMetadata registers one nested action, and that action's CanHandle and Execute do the
' work once the previous element in the chain has produced a workbook result. Execute calls
' ReplyAll on that workbook and hands back an empty result, so nothing further can chain on its
' value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class ReplyAllResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ReplyAll"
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

    ''' <summary>
    ''' Shared so the key can be read without an instance; TypeId below returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.replyall"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "replyall"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_replyall = New action_workbook_replyall(0)
        _actions.Add(action_workbook_replyall)
    End Sub
    Public Class action_workbook_replyall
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

        ''' <summary>
        ''' The call is late-bound: wb is typed Object, so ReplyAll is looked up at run time, and a
        ''' missing member throws then rather than at compile time.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim wb As Object = accessor.prev.result.Obj
            wb.ReplyAll()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
