' Gives scripts a way to run ForwardMailer on a workbook object. The lone registered action
' accepts only a subject whose type id is the workbook type. It calls the method with no arguments
' and reports an empty result, matching the EmptyType declared in ResultTypeIds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class ForwardMailerResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New ForwardMailerResolver.action_workbook_forwardmailer(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ForwardMailer"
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
            Return "excel.forwardmailer"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "forwardmailer"
        End Get
    End Property

    Public Class action_workbook_forwardmailer
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The two type ids given here repeat SubjectTypeIds and ResultTypeIds above, so the
            ' action and the resolver's metadata agree.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The method is invoked for its side effect only. Any value it returns is discarded
            ' and replaced by EmptyType.Result, so nothing usable flows on to a further chain
            ' member.
            accessor.prev.result.Obj.ForwardMailer()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
