' Lets scripts read or change a style's boolean IncludeFont flag through a resolver exported to
' MEF. One action is registered for the style subject. It only accepts chains whose previous
' result carries the style type id. A read wraps the flag as a boolean result. A write sets the
' flag and leaves the style as the result, so the chain continues on it.
Imports System.ComponentModel.Composition
Imports System.ComponentModel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IncludeFontResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' No parameters are declared, matching a plain property access with no arguments.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_style_includefont(Nothing)
    _actions.Add(action0)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "IncludeFont"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelStyleType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return BooleanType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.includefont"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "includefont"
    End Get
  End Property

  '====================================
  ' useractions

  Public Class action_style_includefont
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("style", attributes, ExcelStyleType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Exact id comparison means any other subject type, even another Excel type, is declined.
      If accessor.prev.result.TypeId = ExcelStyleType.Id Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      If accessor.isSettingValue Then
        ' The new value is read from accessor.value.BooleanVal and passed through
        ' ScriptUtils.UndoubleQuotes before assignment.
        Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
        Dim sub0 = accessor.prev.result.Obj
        sub0.IncludeFont = val
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else
        Dim sub0 = accessor.prev.result.Obj
        Dim result0 = sub0.IncludeFont
        ' Wrapping with BooleanType.Result gives the read the result type this resolver declares.
        accessor.result = BooleanType.Result(result0)
        accessor.resolved = True

      End If

      Return accessor.result
    End Function

  End Class

End Class
