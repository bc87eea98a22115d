' Exposes the boolean InCellDropdown property of an Excel validation object to the script engine
' through a resolver that MEF discovers via its IElementResolver export. InitializeMetadata
' registers a single action. That action fires when the previous step in an access chain produced
' a validation. It then either reads the property into a boolean result, or assigns a new value
' and passes the validation on as the result.
Imports System.ComponentModel.Composition
Imports System.ComponentModel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class InCellDropdownResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' Attributes are passed as Nothing and no parameters are added, because the property access
  ''' needs no arguments.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_validation_incelldropdown(Nothing)
    _actions.Add(action0)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "InCellDropdown"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelValidationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return BooleanType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.incelldropdown"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "incelldropdown"
    End Get
  End Property

  '====================================
  ' useractions

  Public Class action_validation_incelldropdown
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("validation", attributes, ExcelValidationType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Matches only when the preceding step produced a validation. accessor.prev and its result
      ' must be set, since a Nothing there throws before the comparison runs.
      If accessor.prev.result.TypeId = ExcelValidationType.Id Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      ' An assignment yields the unchanged validation rather than the new value, so a chain can
      ' keep working on the same subject after the set.
      If accessor.isSettingValue Then
        Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
        Dim sub0 = accessor.prev.result.Obj
        sub0.InCellDropdown = val
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else
        Dim sub0 = accessor.prev.result.Obj
        Dim result0 = sub0.InCellDropdown
        accessor.result = BooleanType.Result(result0)
        accessor.resolved = True

      End If

      Return accessor.result
    End Function

  End Class

End Class
