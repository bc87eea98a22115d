' Lets a script call Reply on a workbook produced by the preceding element. The class is exported
' through MEF as an IElementResolver, and its metadata holds one nested action bound to the
' workbook type. The action's CanHandle gates on the previous result's type id. Only after that
' check does Execute run the call, mark the accessor resolved and return an empty result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class ReplyResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Reply"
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
            Return "excel.reply"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "reply"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_reply = New action_workbook_reply(0)
        _actions.Add(action_workbook_reply)
    End Sub
    Public Class action_workbook_reply
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' Compares type ids rather than inspecting the object, so a workbook object tagged with
        ''' any other type id is rejected with False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim wb As Object = accessor.prev.result.Obj
            wb.Reply()
            ' Reply's own return value is not kept; the empty result records that the element
            ' produced no value to chain on.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
