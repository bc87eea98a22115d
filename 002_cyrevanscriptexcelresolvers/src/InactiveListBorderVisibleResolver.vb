' Makes a workbook's boolean InactiveListBorderVisible property readable and writable from scripts
' through a MEF-exported resolver. One action is registered, and it accepts only chains whose
' previous step yielded a workbook. Execute branches on accessor.isSettingValue. A read wraps the
' property value as a boolean result. A write stores the value on the workbook and forwards the
' workbook itself, so later steps still operate on it.
Imports System.ComponentModel.Composition
Imports System.ComponentModel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class InactiveListBorderVisibleResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' Only one action exists, so every script access to this name goes through the workbook subject
  ''' type.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_workbook_inactivelistbordervisible(Nothing)
    _actions.Add(action0)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "InactiveListBorderVisible"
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
      Return "excel.inactivelistbordervisible"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "inactivelistbordervisible"
    End Get
  End Property

  '====================================
  ' useractions

  Public Class action_workbook_inactivelistbordervisible
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Any other subject type returns False, so this resolver never claims non-workbook results.
      If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      If accessor.isSettingValue Then
        ' The incoming value passes through ScriptUtils.UndoubleQuotes before it is assigned to
        ' the workbook.
        Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
        Dim sub0 = accessor.prev.result.Obj
        sub0.InactiveListBorderVisible = val
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else
        Dim sub0 = accessor.prev.result.Obj
        Dim result0 = sub0.InactiveListBorderVisible
        ' The raw value is wrapped with BooleanType.Result, matching the BooleanType.Id that
        ' ResultTypeIds declares for this resolver.
        accessor.result = BooleanType.Result(result0)
        accessor.resolved = True

      End If

      Return accessor.result
    End Function

  End Class

End Class
