' Exposes Excel's Application.GetPhonetic to the script engine through an MEF-exported resolver
' with one action. The action accepts an element only when the previous accessor produced an Excel
' application object. It then calls GetPhonetic late bound on that object, with either no argument
' or the single parsed Text parameter, and stores the return value as a string result.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class GetPhoneticResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action As New action_application_getphonetic(0)
    action.Add(New ElementResolverParameter("Text", ObjectType.Id, False))
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "GetPhonetic"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelApplicationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return StringType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.getphonetic"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "getphonetic"
    End Get
  End Property

  Public Class action_application_getphonetic
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The result type is StringType here to match ResultTypeIds, unlike the object result used
      ' by the GetOpenFilename resolver.
      MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim subj, result

      If accessor.Has0Params Then
        subj = accessor.prev.result.Obj

        result = subj.GetPhonetic()
        ' The raw return value of the late-bound call is wrapped as a string result, so the next
        ' step in the chain sees StringType as its previous result's type.
        accessor.result = StringType.Result(result)
        accessor.resolved = True
      ElseIf accessor.Has1Params Then
        subj = accessor.prev.result.Obj

        Dim param1
        param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        result = subj.GetPhonetic(
                                      param1
                                                )
        accessor.result = StringType.Result(result)
        accessor.resolved = True
      End If
      ' Any parameter count above one matches neither branch, so the accessor's existing result is
      ' returned and resolved is not set.
      Return accessor.result
    End Function
  End Class
End Class
