' Exposes the DoNotPromptForConvert property of an Excel workbook object to scripts as a boolean
' element that can be read or assigned. InitializeMetadata registers a single nested action. The
' engine calls that action's CanHandle to check whether the preceding element's result is a
' workbook, then calls Execute. Execute either writes the value or reads it, stores the outcome on
' the shared accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container that imports that contract can discover it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DoNotPromptForConvertResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' This is the only action, and it receives 0 as its ResolverActionAttributes argument.
    Dim action_workbook_donotpromptforconvert = new action_workbook_donotpromptforconvert(0)  
    _actions.Add(action_workbook_donotpromptforconvert)
  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "DoNotPromptForConvert"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelWorkbookType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return BooleanType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.donotpromptforconvert"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "donotpromptforconvert"
    End Get
  End Property

  Public Class action_workbook_donotpromptforconvert
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
        MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Only a workbook result from the previous element qualifies; any other type id returns
      ' False.
      If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' On assignment the incoming boolean goes through ScriptUtils.UndoubleQuotes before it is
        ' set on the workbook.
        Dim rightVal = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
        Dim target = accessor.prev.result.Obj
        target.DoNotPromptForConvert = rightVal
        ' The accessor hands back the workbook result rather than the assigned value, so a chained
        ' expression keeps acting on the same workbook.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        ' Because target is declared As Object, the property read is late-bound at run time, and
        ' the raw value is then wrapped by BooleanType.Result.
        Dim target as object = accessor.prev.result.Obj
        
        Dim o = target.DoNotPromptForConvert
        accessor.result = BooleanType.Result(o)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
End Class
