' Exposes a CCRecipients member to the script engine for values whose type id is ExcelMailerType,
' and supports both reading and assigning it. The MEF Export attribute lets a composition
' container discover the class as an IElementResolver. InitializeMetadata registers one nested
' action. That action's CanHandle checks the previous step's result type, and its Execute does a
' late-bound access on the underlying object. Reads wrap the value as an ObjectType result, while
' writes hand back the mailer result so a chain can continue from it.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.img
Imports cyrevan.script.engine
Imports cyrevan.script.excel.helpers

<Export(GetType(IElementResolver))>
Public Class CCRecipientsResolver
Inherits AbstractExcelResolver


    ''' <summary>
    ''' Registers the only action; the subject and result type ids passed to its base are the same
    ''' ones reported by SubjectTypeIds and ResultTypeIds below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_mailer_ccrecipients As New action_mailer_ccrecipients(ResolverActionAttributes.None)
        _actions.Add(action_mailer_ccrecipients)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CCRecipients"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelMailerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ccrecipients"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CCRecipientsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ccrecipients"
        End Get
    End Property

    Public Class action_mailer_ccrecipients
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("mailer", attributes, ExcelMailerType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only when the preceding step produced a result typed ExcelMailerType; every
            ' other type id declines.
            If (accessor.prev.result.TypeId = ExcelMailerType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The assigned value is taken from AnyVal and passed through
                ' ScriptUtils.UndoubleQuotes. Because subject is Object, CCRecipients is bound at
                ' run time, and a missing member throws there.
                Dim newVal As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim subject As Object = accessor.prev.result.Obj
                subject.CCRecipients = newVal

                ' The result stays the mailer itself, not the new text, so a following step still
                ' sees an ExcelMailerType subject.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                ' The read path keeps the member's value as Object and wraps it with
                ' ObjectType.Result, matching ResultTypeIds.
                Dim retVal As Object = subject.CCRecipients
                accessor.result = ObjectType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
