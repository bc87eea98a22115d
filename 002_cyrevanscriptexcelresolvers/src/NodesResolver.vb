' Resolves Nodes for an Excel shape or shape range and yields a shape-nodes element. It derives
' from AbstractExcelCollectionResolver rather than AbstractExcelResolver, but its members follow
' the same pattern. InitializeMetadata registers a shape action and then a shape-range action, and
' each CanHandle checks the previous step's type id against its own subject. Execute calls Nodes
' on the previous object and wraps the return as ExcelShapeNodesType.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class NodesResolver
  Inherits AbstractExcelCollectionResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_shape_nodes As New action_shape_nodes(0)
    _actions.Add(action_shape_nodes)
    Dim action_shaperange_nodes As New action_shaperange_nodes(0)
    _actions.Add(action_shaperange_nodes)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "Nodes"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Two subject ids joined by a comma, matching the two registered actions.
      Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' A single result id serves both actions, since each one wraps its return as shape nodes.
      Return ExcelShapeNodesType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.nodes"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "nodes"
    End Get
  End Property

  Public Class action_shape_nodes
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelShapeNodesType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' This is an exact id match, so a shape range never reaches this action and is handled by
      ' the second action instead.
      If accessor.prev.result.TypeId = ExcelShapeType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim res = obj.Nodes
      accessor.result = ExcelShapeNodesType.Result(res)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  Public Class action_shaperange_nodes
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelShapeNodesType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      ' The body is identical to the shape action's; the call goes to whichever object the
      ' previous step held.
      Dim res = obj.Nodes
      accessor.result = ExcelShapeNodesType.Result(res)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
