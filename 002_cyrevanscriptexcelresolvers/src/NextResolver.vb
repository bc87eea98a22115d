' Resolves Next for four Excel subject types: chart, comment, range and worksheet.
' InitializeMetadata registers one action per subject in that order, and each action's CanHandle
' matches only its own subject type id against the previous step's result. Execute then calls Next
' on the previous object and wraps the return with a type chosen per action. Comment and range
' keep their own type, while chart and worksheet produce a generic object result, so ResultTypeIds
' lists the object, comment and range ids rather than one id per subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class NextResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_chart_next As New action_chart_next(0)
    _actions.Add(action_chart_next)
    Dim action_comment_next As New action_comment_next(0)
    _actions.Add(action_comment_next)
    Dim action_range_next As New action_range_next(0)
    _actions.Add(action_range_next)
    Dim action_worksheet_next As New action_worksheet_next(0)
    _actions.Add(action_worksheet_next)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "Next"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Four ids joined with commas, one per action, in the same order as the actions are added.
      Return ExcelChartType.Id & "," & ExcelCommentType.Id & "," & ExcelRangeType.Id & "," & ExcelWorksheetType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' There are three ids for four actions because the chart and worksheet actions both return
      ' ObjectType.
      Return ObjectType.Id & "," & ExcelCommentType.Id & "," & ExcelRangeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.next"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "next"
    End Get
  End Property

  Public Class action_chart_next
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      ' The result type is ObjectType, not a chart type, so later steps see what Next returns only
      ' as a generic object.
      MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelChartType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim res = obj.Next
      ' Wrapped as ObjectType, matching the result type given to the constructor.
      accessor.result = ObjectType.Result(res)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  Public Class action_comment_next
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("comment", attributes, ExcelCommentType.Id, ExcelCommentType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelCommentType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim res = obj.Next
      ' A comment's Next is wrapped as another comment, so a script can step through comments one
      ' after another.
      accessor.result = ExcelCommentType.Result(res)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  Public Class action_range_next
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelRangeType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim res = obj.Next
      ' The range's Next is wrapped as a range, so this same action accepts it again on a
      ' following step.
      accessor.result = ExcelRangeType.Result(res)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  Public Class action_worksheet_next
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      ' Like the chart action, this one yields ObjectType rather than a worksheet type.
      MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim res = obj.Next
      ' If the Next call above throws, this line is not reached, and resolved is not set to True.
      accessor.result = ObjectType.Result(res)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
