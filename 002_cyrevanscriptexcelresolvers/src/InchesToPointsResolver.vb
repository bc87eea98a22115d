' Makes an application-level InchesToPoints method callable from scripts through a MEF-exported
' resolver. InitializeMetadata registers one action with a single parameter named Inches of
' DoubleType. When the previous step yields an application object, Execute parses the first
' accessor parameter and calls the method on that object. It then wraps the returned number as a
' double result.
Imports System.ComponentModel.Composition
Imports System.ComponentModel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class InchesToPointsResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_application_inchestopoints(Nothing)
    ' This single declared parameter corresponds to the one argument Execute reads,
    ' accessor.param1.
    Dim param0 = New ElementResolverParameter("Inches", DoubleType.Id, False)
    action0.Add(param0)
    _actions.Add(action0)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "InchesToPoints"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelApplicationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return DoubleType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.inchestopoints"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "inchestopoints"
    End Get
  End Property

  '====================================
  ' useractions

  Public Class action_application_inchestopoints
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("application", attributes, ExcelApplicationType.Id, DoubleType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      ' Unlike the property resolvers, there is no isSettingValue branch. Every execution calls
      ' the method with the parsed argument and replaces accessor.result.
      Dim sub0 = accessor.prev.result.Obj
      ' ParseAccessorParam converts the raw script argument into the value handed to
      ' InchesToPoints.
      Dim Inches = ScriptUtils.ParseAccessorParam(accessor.param1)
      Dim result0 = sub0.InchesToPoints(Inches)
      accessor.result = DoubleType.Result(result0)
      accessor.resolved = True

      Return accessor.result
    End Function

  End Class

End Class
