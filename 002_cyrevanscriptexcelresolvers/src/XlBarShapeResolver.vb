' XlBarShapeResolver applies to the Excel type and, when accessed without parameters, returns a
' Result that carries only the ExcelXlBarShapeType id. That id is the subject type of
' xlBoxResolver, xlConeToMaxResolver and xlConeToPointResolver, which supply the integer values 0,
' 5 and 4.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlBarShapeResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' The action is created with 0, not the Constant flag, because it yields a type and not an
    ' integer.
    Dim action As New action_noparam(0)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "XlBarShape"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlBarShapeType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' The Shared id excel.xlbarshape is extended by one segment in each bar-shape value id.
      Return "excel.xlbarshape"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "xlbarshape"
    End Get
  End Property
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlBarShapeType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Any access with parameters fails Has0Params and is declined.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Only TypeId is filled in. The Result stands for the bar-shape type rather than for a
      ' number.
      Dim result As New Result
      result.TypeId = ExcelXlBarShapeType.Id
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
