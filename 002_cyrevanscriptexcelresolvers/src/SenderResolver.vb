' Exposes a script element that reads the sender from an Excel mailer object and passes it on as a
' string. The MEF-exported resolver registers one action with no parameters. That action runs only
' after a step that produced a mailer, and it replaces the chain's current value with the string
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SenderResolver
  Inherits AbstractExcelResolver

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "Sender"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelMailerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return StringType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.sender"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "sender"
    End Get
  End Property

  Protected Overrides Sub InitializeMetadata()
    Dim act1 = New action_mailer_sender(0)
    _actions.Add(act1)
  End Sub

  Public Class action_mailer_sender
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("mailer", attributes, ExcelMailerType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Only the previous result's type id is compared, so any element that is not a mailer is
      ' declined by this action.
      If accessor.prev.result.TypeId = ExcelMailerType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' No parameters are read, so any arguments attached to the accessor have no effect on the
      ' call below.
      Dim obj1 = accessor.prev.result.Obj()

      ' Sender
      Dim obj2 = obj1.Sender()

      ' The raw sender value is wrapped as a string result and the accessor is marked resolved, so
      ' the next step works on the sender text rather than the mailer.
      accessor.result = StringType.Result(obj2)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
