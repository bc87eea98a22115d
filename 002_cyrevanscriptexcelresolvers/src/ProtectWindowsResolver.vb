' Exposes a workbook's ProtectWindows flag to scripts as a read-only Boolean. InitializeMetadata
' registers one parameterless action built with the zero value of ResolverActionAttributes.
' CanHandle accepts only a previous result whose type ID is the workbook type. Execute reads the
' flag from that workbook and wraps it with BooleanType.Result without altering the workbook.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ProtectWindowsResolver
  Inherits AbstractExcelResolver


  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim act As New action_workbook_protectwindows(CType(0, common.ResolverActionAttributes))
    _actions.Add(act)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "ProtectWindows"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelWorkbookType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return BooleanType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.protectwindows"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      ' Returns the shared Id, so the instance TypeId and the type-level Id are the same string.
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "protectwindows"
    End Get
  End Property

  Public Class action_workbook_protectwindows
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then Return True
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      ' Execute takes no parameters and has no assignment branch, so any use of this element reads
      ' the current flag.
      Dim value = obj.ProtectWindows
      accessor.result = BooleanType.Result(value)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
