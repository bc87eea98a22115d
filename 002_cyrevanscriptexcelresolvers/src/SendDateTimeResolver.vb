' Exposes a script element that reads the send date and time from an Excel mailer object and
' passes it on as a date value. The class is exported through MEF as an IElementResolver and
' registers a single action in InitializeMetadata. That action runs only when the preceding step
' produced a mailer, and it replaces the chain's current value with the date it reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SendDateTimeResolver
  Inherits AbstractExcelResolver

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "SendDateTime"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelMailerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return DateType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.senddatetime"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "senddatetime"
    End Get
  End Property

  Protected Overrides Sub InitializeMetadata()
    Dim act1 = New action_mailer_senddatetime(0)
    _actions.Add(act1)
  End Sub

  Public Class action_mailer_senddatetime
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("mailer", attributes, ExcelMailerType.Id, DateType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Dispatch depends only on the type id of the previous step's result, so an element of any
      ' other type is declined here.
      If accessor.prev.result.TypeId = ExcelMailerType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' The call below takes no arguments, so any parameters attached to the accessor are not
      ' read.
      Dim obj1 = accessor.prev.result.Obj()

      ' SendDateTime
      Dim obj2 = obj1.SendDateTime()

      ' The accessor is marked resolved and holds the wrapped date, so the next element in the
      ' chain starts from the date rather than the mailer.
      accessor.result = DateType.Result(obj2)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
