' Exposes a scripted Subject member on two Excel subjects, mailers and routing slips, each handled
' by its own action. The resolver dispatches on the type id of the previous step's result, so the
' same member name reaches whichever action matches. Both actions share one pattern: on a set they
' assign the property and forward the subject, and on a get they read the property and wrap it.
' They differ in how the assigned value is read and in how the result is typed.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class SubjectResolver : Inherits AbstractExcelResolver


#Region "help functions"
#End Region


#Region "IElementResolver Implementation"

    ''' <summary>
    ''' Registration order, mailer then routing slip, matches the order of ids in SubjectTypeIds and
    ''' ResultTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata() 
        
        ' action mailer
        Dim action_mailer As New action_mailer_subject(ResolverActionAttributes.None)
        _actions.Add(action_mailer)

        ' action routingslip
        Dim action_routingslip As New action_routingslip_subject(ResolverActionAttributes.None)
        _actions.Add(action_routingslip)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Subject"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelMailerType.Id & "," &
                   ExcelRoutingSlipType.Id
        End Get
    End Property

    ''' <summary>
    ''' A mailer subject comes back as a string, a routing slip subject as a generic object.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id & "," &
                   ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.subject"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "subject"
        End Get
    End Property

#Region "Actions"

    Public Class action_mailer_subject : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the member name, the accepted subject type and the produced result type to
            ' the base action.
            MyBase.New("mailer", attributes, ExcelMailerType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Claims the step only for a mailer; a routing slip subject is left for
        ''' action_routingslip_subject.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelMailerType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                'set
                Dim s = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim mailer = accessor.prev.result.Obj
                mailer.Subject = s

                '' forward the result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get
                Dim mailer = accessor.prev.result.Obj
                Dim subject = mailer.Subject

                ' A read returns the mailer's subject typed as a string, so later steps can treat
                ' it as text.
                accessor.result = StringType.Result(subject)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function




    End Class


    Public Class action_routingslip_subject : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("routingslip", attributes, ExcelRoutingSlipType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelRoutingSlipType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' Same set/get flow as the mailer action, but the assigned value comes from AnyVal and a
        ''' read yields an ObjectType result instead of a string.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                'set
                Dim s = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim routingslip = accessor.prev.result.Obj
                routingslip.Subject = s

                '' forward the result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get
                Dim routingslip = accessor.prev.result.Obj
                Dim subject = routingslip.Subject

                accessor.result = ObjectType.Result(subject)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function




    End Class


#End Region 'Actions

#End Region


End Class
