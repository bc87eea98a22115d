' Lets a script send keystrokes through the Excel application object, with a Keys argument and an
' optional Wait argument. The MEF-exported resolver registers one action that declares both
' parameters in the order Execute passes them. The action accepts only an application as the
' previous step's result. After the call it hands that application back so the script can chain
' further calls on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SendKeysResolver
  Inherits AbstractExcelResolver

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "SendKeys"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelApplicationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return EmptyType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.sendkeys"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "sendkeys"
    End Get
  End Property

  Protected Overrides Sub InitializeMetadata()
    Dim act1 = New action_application_sendkeys(0)
    ' Keys is added first and Wait second, matching param1 and param2 in Execute.
    Dim param1 = New ElementResolverParameter("Keys", ObjectType.Id, False)
    act1.Add(param1)
    Dim param2 = New ElementResolverParameter("Wait", ObjectType.Id, False)
    act1.Add(param2)
    _actions.Add(act1)
  End Sub

  Public Class action_application_sendkeys
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Unlike the other send actions, there is no zero-argument branch. A call with no keys
      ' matches neither check, so nothing is sent, resolved is not set, and the prior
      ' accessor.result is returned.
      If accessor.Has1Params() Then
        Dim obj1 = accessor.prev.result.Obj()
        ' Each argument is parsed with ScriptUtils.ParseAccessorParam before use, so the script
        ' text is turned into a value before it reaches SendKeys.
        Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

        ' SendKeys
        obj1.SendKeys(param1)

        ' The application object is returned rather than an empty value, even though ResultTypeIds
        ' names EmptyType.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      ElseIf accessor.Has2Params() Then
        Dim obj1 = accessor.prev.result.Obj()
        Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

        ' SendKeys
        obj1.SendKeys(param1, param2)

        accessor.result = accessor.prev.result
        accessor.resolved = True
      End If
      ' With more than two arguments neither branch runs, and the method returns whatever result
      ' the accessor already held.
      Return accessor.result
    End Function
  End Class
End Class
