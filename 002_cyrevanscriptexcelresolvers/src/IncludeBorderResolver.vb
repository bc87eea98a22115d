' Gives scripts get and set access to a style's boolean IncludeBorder flag via a MEF-exported
' resolver. InitializeMetadata adds one action for the style subject type. CanHandle gates it on
' the previous step's result type, and Execute then reads or assigns the flag depending on
' accessor.isSettingValue. On a set, the style object is forwarded as the step's result.
Imports System.ComponentModel.Composition
Imports System.ComponentModel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IncludeBorderResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' One action with no parameters; attributes are left as Nothing.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_style_includeborder(Nothing)
    _actions.Add(action0)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "IncludeBorder"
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
      Return "excel.includeborder"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "includeborder"
    End Get
  End Property

  '====================================
  ' useractions

  Public Class action_style_includeborder
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("style", attributes, ExcelStyleType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Requires accessor.prev.result to exist, because its TypeId is read unconditionally.
      If accessor.prev.result.TypeId = ExcelStyleType.Id Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      If accessor.isSettingValue Then
        ' The assigned value comes from accessor.value.BooleanVal after
        ' ScriptUtils.UndoubleQuotes.
        Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
        Dim sub0 = accessor.prev.result.Obj
        sub0.IncludeBorder = val
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else
        Dim sub0 = accessor.prev.result.Obj
        Dim result0 = sub0.IncludeBorder
        ' Reads are wrapped with BooleanType.Result, consistent with ResultTypeIds.
        accessor.result = BooleanType.Result(result0)
        accessor.resolved = True

      End If

      Return accessor.result
    End Function

  End Class

End Class
