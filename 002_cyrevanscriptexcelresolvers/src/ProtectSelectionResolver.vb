' Lets scripts read or set a chart's ProtectSelection flag. One action, registered in
' InitializeMetadata, accepts only a previous result typed as a chart. Execute branches on whether
' the accessor is assigning a value. A read wraps the flag in a Boolean result. An assignment
' writes to the chart and passes the chart result on unchanged, so further access continues on the
' same chart.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ProtectSelectionResolver
  Inherits AbstractExcelResolver


  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim act As New action_chart_protectselection(CType(0, common.ResolverActionAttributes))
    _actions.Add(act)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "ProtectSelection"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelChartType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return BooleanType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.protectselection"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "protectselection"
    End Get
  End Property

  Public Class action_chart_protectselection
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("chart", attributes, ExcelChartType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If (accessor.prev.result.TypeId = ExcelChartType.Id) Then Return True
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' On assignment, CStr turns the script's Boolean into text, so True becomes "True".
      ' UndoubleQuotes then strips any surrounding double quotes before the text is assigned to
      ' the chart.
      If (accessor.isSettingValue) Then

        Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
        Dim obj = accessor.prev.result.Obj
        obj.ProtectSelection = value
        ' The result stays the chart rather than a Boolean, so a set does not change what the
        ' chain refers to.
        accessor.result = accessor.prev.result
        accessor.resolved = True
        Return accessor.result

      End If

      Dim mobj = accessor.prev.result.Obj
      Dim chartFormat = mobj.ProtectSelection

      accessor.result = BooleanType.Result(chartFormat)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
