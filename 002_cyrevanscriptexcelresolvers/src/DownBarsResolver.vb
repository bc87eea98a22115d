' Navigates from a chart group to its DownBars object and makes that object the next element in a
' script chain. The single action matches only a chart-group result from the preceding element. It
' is read-only: Execute never checks isSettingValue and always performs the read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DownBarsResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_chartgroup_downbars = new action_chartgroup_downbars(0)  
    _actions.Add(action_chartgroup_downbars)
  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "DownBars"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelChartGroupType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return ExcelDownBarsType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.downbars"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "downbars"
    End Get
  End Property

  Public Class action_chartgroup_downbars
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
        ' Declaring ExcelDownBarsType as the result type lets later elements whose CanHandle tests
        ' for that type id act on the returned object.
        MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ExcelDownBarsType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      Dim target as object = accessor.prev.result.Obj
     
      ' The read is late-bound through an Object-typed variable, and the returned object is
      ' wrapped by ExcelDownBarsType.Result before it is stored on the accessor and returned.
      Dim result = target.DownBars
      accessor.result = ExcelDownBarsType.Result(result)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
