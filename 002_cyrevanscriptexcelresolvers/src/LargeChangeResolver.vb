' Lets a script read or set the LargeChange value of an Excel control format object as an integer.
' One action is registered, and CanHandle admits it only when the previous result is an Excel
' control format. Execute branches on accessor.isSettingValue. On a read the value is wrapped as
' an IntegerType result. On a write the incoming value is assigned to the object and the
' accessor's result is left as the control format itself.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LargeChangeResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim controlformat_largechange As New action_controlformat_largechange(ResolverActionAttributes.None)
    _actions.Add(controlformat_largechange)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "LargeChange"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelControlFormatType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.largechange"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "largechange"
    End Get
  End Property

  Public Class action_controlformat_largechange
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        'set value
        Dim valueString = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
        Dim obj = accessor.prev.result.Obj
        obj.LargeChange = valueString
        ' After a set, the chain result is still the control format, not the assigned number, so a
        ' following step keeps working on the same object.
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else
        Dim obj = accessor.prev.result.Obj
        ' The read path wraps the raw property value with IntegerType, matching ResultTypeIds.
        Dim objResult = obj.LargeChange
        accessor.result = IntegerType.Result(objResult)
        accessor.resolved = True
      End If

      Return accessor.result
    End Function
  End Class

End Class
