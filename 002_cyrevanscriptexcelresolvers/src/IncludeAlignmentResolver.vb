' Exposes a style's boolean IncludeAlignment flag to the script engine through a resolver exported
' to MEF as an IElementResolver. The single registered action accepts a chain only when the
' preceding result is a style. On a read it returns the flag wrapped as a boolean. On a write it
' assigns the flag and keeps the style as the current result for further chaining.
Imports System.ComponentModel.Composition
Imports System.ComponentModel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IncludeAlignmentResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' Registered with Nothing attributes and no parameters, since reading or writing the flag takes
  ''' no arguments.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_style_includealignment(Nothing)
    _actions.Add(action0)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "IncludeAlignment"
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
      Return "excel.includealignment"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "includealignment"
    End Get
  End Property

  '====================================
  ' useractions

  Public Class action_style_includealignment
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("style", attributes, ExcelStyleType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' The style type id is the only subject accepted; anything else falls through to False.
      If accessor.prev.result.TypeId = ExcelStyleType.Id Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      ' The write path returns the style rather than the boolean, so a subsequent step in the
      ' chain still targets the same style.
      If accessor.isSettingValue Then
        Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
        Dim sub0 = accessor.prev.result.Obj
        sub0.IncludeAlignment = val
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else
        Dim sub0 = accessor.prev.result.Obj
        Dim result0 = sub0.IncludeAlignment
        accessor.result = BooleanType.Result(result0)
        accessor.resolved = True

      End If

      Return accessor.result
    End Function

  End Class

End Class
