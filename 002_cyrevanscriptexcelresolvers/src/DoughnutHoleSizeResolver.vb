' Exposes a chart group's DoughnutHoleSize as an integer script element that can be read or
' assigned. The single action accepts only a chart-group result from the preceding element.
' Execute branches on isSettingValue: it either writes the assigned integer and hands the chart
' group back, or reads the current size and wraps it as an IntegerType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DoughnutHoleSizeResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_chartgroup_doughnutholesize = new action_chartgroup_doughnutholesize(0)  
    _actions.Add(action_chartgroup_doughnutholesize)
  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "DoughnutHoleSize"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelChartGroupType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.doughnutholesize"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "doughnutholesize"
    End Get
  End Property

  Public Class action_chartgroup_doughnutholesize
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
        MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' The assigned value comes from value.IntegerVal and passes through
        ' ScriptUtils.UndoubleQuotes before being set. No range check is made here, so an
        ' out-of-range size is left to the object that receives it.
        Dim rightVal = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
        Dim target = accessor.prev.result.Obj
        target.DoughnutHoleSize = rightVal
        ' Returning the chart group instead of the new size lets an assignment act as a chained
        ' element on that group.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim target as object = accessor.prev.result.Obj
        
        ' The read is late-bound because target is declared As Object, and the raw value is
        ' wrapped by IntegerType.Result.
        Dim o = target.DoughnutHoleSize
        accessor.result = IntegerType.Result(o)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
End Class
