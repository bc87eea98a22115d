' Reads the MailSystem property of a resolved Excel application object and wraps it as an
' ExcelXlMailSystemType result. One action is registered. CanHandle accepts only
' ExcelApplicationType results, and Execute performs the read by late binding, with no assignment
' path. MEF discovers the class through its IElementResolver export.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MailSystemResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a_application_mailsystem = New action_application_mailsystem(0)
        _actions.Add(a_application_mailsystem)

    End Sub


    Public Class action_application_mailsystem
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the same subject and result type ids that
            ' SubjectTypeIds and ResultTypeIds report. The two must be kept in step whenever
            ' either changes.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelXlMailSystemType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            ' Late-bound access. A subject object without MailSystem raises MissingMemberException
            ' at run time, because CanHandle checks only the type id and does not reject it.
            Dim obj As Object = prev.MailSystem
            accessor.result = ExcelXlMailSystemType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MailSystem"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlMailSystemType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.mailsystem"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mailsystem"
        End Get
    End Property

End Class
