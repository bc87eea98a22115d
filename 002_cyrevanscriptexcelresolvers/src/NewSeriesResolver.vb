' Lets a script call NewSeries on an Excel series collection and continue with the series it
' returns. MEF exports the resolver, and InitializeMetadata puts one action into the inherited
' _actions list. The action's CanHandle gates the call and its Execute performs it, reading the
' subject from the accessor's previous step and writing the result back to the same accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class NewSeriesResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_seriescollection_newseries As New action_seriescollection_newseries(0)
    _actions.Add(action_seriescollection_newseries)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "NewSeries"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelSeriesCollectionType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelSeriesType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.newseries"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "newseries"
    End Get
  End Property

  Public Class action_seriescollection_newseries
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      ' The last two arguments give the subject and result type ids, which match the outer class's
      ' SubjectTypeIds and ResultTypeIds.
      MyBase.New("seriescollection", attributes, ExcelSeriesCollectionType.Id, ExcelSeriesType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelSeriesCollectionType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      ' The call is made on the previous step's object, and its return value is wrapped as a
      ' series result.
      Dim res = obj.NewSeries
      accessor.result = ExcelSeriesType.Result(res)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
