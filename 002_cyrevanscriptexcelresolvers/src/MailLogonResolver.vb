' Runs MailLogon on a resolved Excel application object, forwarding zero to three script
' arguments. InitializeMetadata declares three ObjectType parameters named Name, Password and
' DownloadNewMail on the single action. Execute chooses the call form from the accessor's
' parameter count, converts each argument with ScriptUtils.ParseAccessorParam, and invokes the
' method by late binding. Every branch then passes the previous application result on as the
' step's result. MEF discovers the class through its IElementResolver export.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MailLogonResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a_application_maillogon = New action_application_maillogon(0)
        ' Parameters are added in the order Name, Password, DownloadNewMail. Execute reads the
        ' supplied arguments positionally as param1 to param3.
        Dim p_Name = New ElementResolverParameter("Name", ObjectType.Id, False)
        a_application_maillogon.Add(p_Name)
        Dim p_Password = New ElementResolverParameter("Password", ObjectType.Id, False)
        a_application_maillogon.Add(p_Password)
        Dim p_DownloadNewMail = New ElementResolverParameter("DownloadNewMail", ObjectType.Id, False)
        a_application_maillogon.Add(p_DownloadNewMail)
        _actions.Add(a_application_maillogon)

    End Sub


    Public Class action_application_maillogon
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The Has0Params to Has3Params checks are tried in order, and only the first match
            ' runs. If none matches, no branch sets accessor.result or accessor.resolved, and
            ' whatever result the accessor already held is returned.
            If (accessor.Has0Params) Then
                Dim prev As Object = accessor.prev.result.Obj
                prev.MailLogon()
                ' The result is the previous result, so the application object flows on to the
                ' next step.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Only the leading arguments are passed. With one argument, MailLogon receives
                ' just param1, and the later positions are left out of the call.
                prev.MailLogon(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                prev.MailLogon(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has3Params) Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' All three parsed arguments go into one late-bound call, in the order param1,
                ' param2, param3.
                prev.MailLogon(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MailLogon"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.maillogon"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "maillogon"
        End Get
    End Property

End Class
