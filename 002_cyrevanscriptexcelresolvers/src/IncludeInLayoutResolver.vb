' Exposes the boolean IncludeInLayout property shared by axis titles, chart titles and legends
' through one MEF-exported resolver. InitializeMetadata registers three actions, one per subject
' type, and SubjectTypeIds advertises all three ids joined by commas. Each action's CanHandle
' compares the previous step's result type with its own id. For a chain whose prior step yields a
' legend, for example, the legend action accepts it. The accepting action reads the property into
' a boolean result or, when a value is being set, assigns it and passes the subject on unchanged.
Imports System.ComponentModel.Composition
Imports System.ComponentModel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IncludeInLayoutResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' Actions are added in axis title, chart title, legend order, each testing a different type id
  ''' constant. Supporting another subject means adding an action here and its id in SubjectTypeIds.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_axistitle_includeinlayout(Nothing)
    _actions.Add(action0)

    Dim action1 = New action_charttitle_includeinlayout(Nothing)
    _actions.Add(action1)

    Dim action2 = New action_legend_includeinlayout(Nothing)
    _actions.Add(action2)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "IncludeInLayout"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The ids are concatenated with commas and no spaces, in the same order the actions are
      ' registered.
      Return ExcelAxisTitleType.Id & "," & ExcelChartTitleType.Id & "," & ExcelLegendType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return BooleanType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.includeinlayout"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "includeinlayout"
    End Get
  End Property

  '====================================
  ' useractions

  Public Class action_axistitle_includeinlayout
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Anything other than an axis title is rejected here, including chart titles and legends,
      ' which the sibling actions accept instead.
      If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      ' Setting hands back the axis title itself rather than the assigned value, keeping it as the
      ' subject for any following step.
      If accessor.isSettingValue Then
        Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
        Dim sub0 = accessor.prev.result.Obj
        sub0.IncludeInLayout = val
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else
        Dim sub0 = accessor.prev.result.Obj
        Dim result0 = sub0.IncludeInLayout
        accessor.result = BooleanType.Result(result0)
        accessor.resolved = True

      End If

      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Identical to the axis-title action except for the subject type id, which it passes to the base
  ''' constructor and checks in CanHandle.
  ''' </summary>
  Public Class action_charttitle_includeinlayout
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      If accessor.isSettingValue Then
        Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
        Dim sub0 = accessor.prev.result.Obj
        ' The same IncludeInLayout member name is used on a chart title as on the other two
        ' subjects.
        sub0.IncludeInLayout = val
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else
        Dim sub0 = accessor.prev.result.Obj
        Dim result0 = sub0.IncludeInLayout
        accessor.result = BooleanType.Result(result0)
        accessor.resolved = True

      End If

      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Legend counterpart of the two title actions, with the same read and write logic keyed to
  ''' ExcelLegendType.Id.
  ''' </summary>
  Public Class action_legend_includeinlayout
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("legend", attributes, ExcelLegendType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Only a legend result passes; a title result is left for the other two actions.
      If accessor.prev.result.TypeId = ExcelLegendType.Id Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      If accessor.isSettingValue Then
        Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
        Dim sub0 = accessor.prev.result.Obj
        sub0.IncludeInLayout = val
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else
        Dim sub0 = accessor.prev.result.Obj
        Dim result0 = sub0.IncludeInLayout
        ' As in the other two actions, the read is wrapped with BooleanType.Result to match
        ' ResultTypeIds.
        accessor.result = BooleanType.Result(result0)
        accessor.resolved = True

      End If

      Return accessor.result
    End Function

  End Class

End Class
