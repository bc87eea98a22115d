' Lets scripts read and assign the ToRecipients member of an Excel mailer object. MEF exports the
' class under IElementResolver, and InitializeMetadata registers its single action, which does all
' of the work. That action accepts an element only when the previous element in the accessor chain
' produced a mailer-typed result. It then branches on accessor.isSettingValue: a set writes the
' script value into ToRecipients, and a get reads ToRecipients back as an ObjectType result.
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class ToRecipientsResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_mailer_torecipients = New action_mailer_torecipients(0)
        ' The action must be added to _actions here, because the resolver's behaviour comes only
        ' from the actions registered in this method.
        _actions.Add(action_mailer_torecipients)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ToRecipients"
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
            Return "excel.torecipients"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "torecipients"
        End Get
    End Property

    Public Class action_mailer_torecipients : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("mailer", attributes, ExcelMailerType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the TypeId of the previous result is compared. For example, a previous result
            ' typed ExcelMailerType.Id returns True, and any other id returns False.
            If (accessor.prev.result.TypeId = ExcelMailerType.Id) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' On a set, the script value is taken as AnyVal and passed through
                ' ScriptUtils.UndoubleQuotes before it reaches ToRecipients.
                Dim valueAny = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim objpart = accessor.prev.result.Obj
                objpart.ToRecipients = valueAny
                ' A set yields the mailer wrapper itself as the result, not the value that was
                ' just assigned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objpart = (accessor.prev.result.Obj)
                Dim obj = objpart.ToRecipients
                ' A get wraps whatever ToRecipients returns with ObjectType.Result, which matches
                ' the ObjectType declared in ResultTypeIds.
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
