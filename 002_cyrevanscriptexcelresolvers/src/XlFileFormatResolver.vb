' Adds a parameterless script element named XlFileFormat, exported to MEF as an IElementResolver.
' It applies to an Excel-typed subject and returns a valueless Result tagged with
' ExcelXlFileFormatType.Id. Every constant resolver below takes that type as its subject, so a
' chain runs from Excel, to XlFileFormat, to an integer constant.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlFileFormatResolver
  Inherits AbstractExcelResolver
  Protected Overrides Sub InitializeMetadata()
    ' Registered with ResolverActionAttributes.None, while the constant resolvers that hang off
    ' this type register theirs as Getter.
    Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
    _actions.Add(action_noparam)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "XlFileFormat"
    End Get
  End Property
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlFileFormatType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelType.Id
    End Get
  End Property
  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.xlfileformat"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "xlfileformat"
    End Get
  End Property
  Public Class action_noparam
    Inherits ElementResolverAction
    Public Sub New(attributes As ResolverActionAttributes)
      ' The subject and result type ids given here match SubjectTypeIds and ResultTypeIds above.
      MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFileFormatType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Only a zero-parameter access is accepted, and any parameter makes this action decline.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Only TypeId is set on the new Result and no value is stored, so its type id is all it
      ' carries.
      Dim _result As New Result()
      _result.TypeId = ExcelXlFileFormatType.Id
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
