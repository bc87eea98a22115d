' Resolves NewWindow for two kinds of subject, an Excel window and an Excel workbook, and gives
' back a window in both cases. InitializeMetadata registers one action per subject type, window
' first and workbook second. Each action's CanHandle accepts only its own subject type id, so for
' a given previous result at most one of them applies. The two Execute bodies are the same: each
' reads the previous object, calls NewWindow on it and wraps the return as a window result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class NewWindowResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_window_newwindow As New action_window_newwindow(0)
    _actions.Add(action_window_newwindow)
    Dim action_workbook_newwindow As New action_workbook_newwindow(0)
    _actions.Add(action_workbook_newwindow)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "NewWindow"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Comma-separated list whose two entries correspond to the two registered actions.
      Return ExcelWindowType.Id & "," & ExcelWorkbookType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelWindowType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.newwindow"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "newwindow"
    End Get
  End Property

  Public Class action_window_newwindow
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      ' Subject and result are both the window type id, so the window this step produces is itself
      ' accepted by this action on a following step.
      MyBase.New("window", attributes, ExcelWindowType.Id, ExcelWindowType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelWindowType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim res = obj.NewWindow
      accessor.result = ExcelWindowType.Result(res)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  Public Class action_workbook_newwindow
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelWindowType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      ' This is the same call as in the window action; only the accepted subject differs.
      Dim res = obj.NewWindow
      accessor.result = ExcelWindowType.Result(res)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
