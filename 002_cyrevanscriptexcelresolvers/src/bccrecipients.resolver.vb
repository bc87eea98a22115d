' Gives scripts read and write access to the BCCRecipients property of a mailer object through one
' nested action, exported with MEF as an IElementResolver. The action matches only when the
' previous step's result has the mailer type id. Reading wraps the property as a generic
' ObjectType result. Writing stores the unquoted script value and hands back the mailer result so
' that chained steps continue on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class BCCRecipientsResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' The single registered action limits this resolver to mailer subjects.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 As action_mailer_bccrecipients = New action_mailer_bccrecipients(0)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BCCRecipients"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelMailerType.Id
        End Get
    End Property

    ''' <summary>
    ''' ObjectType is the declared result type, and the read path wraps its value the same way.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.bccrecipients"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "bccrecipients"
        End Get
    End Property

    Public Class action_mailer_bccrecipients : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("mailer", attributes, ExcelMailerType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is compared; scope and context are not used.
            If (accessor.prev.result.TypeId = ExcelMailerType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is passed through UndoubleQuotes before the assignment, and the previous
            ' result is returned in place of the new value.
            If (accessor.isSettingValue) Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim container = accessor.prev.result.Obj
                container.BCCRecipients = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim container = accessor.prev.result.Obj
                Dim prop = container.BCCRecipients
                ' The property is wrapped as ObjectType, which matches the declared result type.
                accessor.result = ObjectType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
