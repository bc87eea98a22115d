' Exposes the Excel application's NetworkTemplatesPath value to scripts as a string element. The
' class is exported through MEF as an IElementResolver, and its InitializeMetadata registers one
' action that does the work. The action's CanHandle accepts a step only when the previous step's
' result is tagged as an Excel application. Its Execute then reads the property from that result's
' object and stores the wrapped string back on the same accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class NetworkTemplatesPathResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_application_networktemplatespath As New action_application_networktemplatespath(0)
    _actions.Add(action_application_networktemplatespath)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "NetworkTemplatesPath"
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
      Return "excel.networktemplatespath"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "networktemplatespath"
    End Get
  End Property

  Public Class action_application_networktemplatespath
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' The test is an exact match on the type id string, so a result tagged with any other id,
      ' even a related one, is rejected.
      If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim res = obj.NetworkTemplatesPath
      accessor.result = StringType.Result(res)
      ' Marks the step as done; this line is reached only when the property read above did not
      ' throw.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class


End Class
