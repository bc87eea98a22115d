' Resolves the element xlCurrentPlatformText on a subject of ExcelXlFileFormatType, the type
' XlFileFormatResolver produces, to the fixed integer -4158. The class is exported to MEF as an
' IElementResolver, and one parameterless action does the work.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlCurrentPlatformTextResolver
  Inherits AbstractExcelResolver
  Protected Overrides Sub InitializeMetadata()
    ' Adds this single action, flagged Getter, to the inherited _actions list.
    Dim action_noparam As New action_noparam(ResolverActionAttributes.Getter)
    _actions.Add(action_noparam)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlCurrentPlatformText"
    End Get
  End Property
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelXlFileFormatType.Id
    End Get
  End Property
  Public Shared ReadOnly Property Id As String
    Get
      ' The dotted id nests under the parent's excel.xlfileformat id, and TypeId returns the same
      ' string.
      Return "excel.xlfileformat.xlcurrentplatformtext"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property
  Public Class action_noparam
    Inherits ElementResolverAction
    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Any parameter count other than zero makes CanHandle return False.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim data As Object = -4158
      ' The negative literal is boxed as Object for IntegerType.Result. The Result is then stored
      ' in accessor.result, and resolved is set before that field is returned.
      Dim _result As Result = IntegerType.Result(data)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
