' Reads the Mailer property of a resolved Excel workbook and returns it as an ExcelMailerType
' result. The single action's CanHandle accepts only ExcelWorkbookType results. Its Execute reads
' the property by late binding on the previous result's object and marks the accessor resolved.
' MEF discovers the class through its IElementResolver export.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MailerResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a_workbook_mailer = New action_workbook_mailer(0)
        _actions.Add(a_workbook_mailer)

    End Sub


    Public Class action_workbook_mailer
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelMailerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A workbook is the only accepted subject here, unlike the application-based mail
            ' resolvers.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim obj As Object = prev.Mailer
            ' The step's result becomes the Mailer wrapper, so any following step operates on it
            ' rather than on the workbook.
            accessor.result = ExcelMailerType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Mailer"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelMailerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The shared Id string identifies the resolver, and TypeId returns it for instances.
            Return "excel.mailer"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mailer"
        End Get
    End Property

End Class
