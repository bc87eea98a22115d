' Maps the element xlDBF3 on an ExcelXlFileFormatType subject, the type XlFileFormatResolver
' emits, to the integer 8. The class is exported to MEF as an IElementResolver and resolves only
' through a single action that takes no parameters.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlDBF3Resolver
  Inherits AbstractExcelResolver
  Protected Overrides Sub InitializeMetadata()
    ' One action, marked Getter, is appended to the inherited _actions list.
    Dim action_noparam As New action_noparam(ResolverActionAttributes.Getter)
    _actions.Add(action_noparam)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlDBF3"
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
      ' The id extends excel.xlfileformat by one segment, and TypeId reports it.
      Return "excel.xlfileformat.xldbf3"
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
      ' True only when the accessor has no parameters.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' The literal 8 goes in as an Object to IntegerType.Result. The accessor receives the Result
      ' and is flagged resolved, and then the same object is returned.
      Dim data As Object = 8
      Dim _result As Result = IntegerType.Result(data)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
