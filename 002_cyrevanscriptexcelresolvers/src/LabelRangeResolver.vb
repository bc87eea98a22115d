' Exposes a script element named LabelRange that, applied to an Excel pivot field or pivot item,
' yields that object's label range wrapped as an Excel range result. InitializeMetadata registers
' two actions, one for each subject type. At run time each action's CanHandle tests the type id of
' the previous step's result. Execute then reads LabelRange from the wrapped object, stores the
' wrapped range on the accessor and marks it resolved. Neither action branches on a value being
' set, so only reading is handled.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF under the IElementResolver contract, so a composition container importing
''' that contract can pick up this resolver without registering it by hand.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class LabelRangeResolver
  Inherits AbstractExcelCollectionResolver

  Protected Overrides Sub InitializeMetadata()
    Dim pivotfield_labelrange As New action_pivotfield_labelrange(ResolverActionAttributes.None)
    _actions.Add(pivotfield_labelrange)

    Dim pivotitem_labelrange As New action_pivotitem_labelrange(ResolverActionAttributes.None)
    _actions.Add(pivotitem_labelrange)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "LabelRange"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' A comma-joined list naming both subject types, one for each action registered in
      ' InitializeMetadata; keep it in step with those actions when adding or removing one.
      Return ExcelPivotFieldType.Id & "," & ExcelPivotItemType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelRangeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.labelrange"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "labelrange"
    End Get
  End Property

  Public Class action_pivotfield_labelrange
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      ' The base arguments are the action's label, its attributes, the subject type id it accepts
      ' and the result type id it produces.
      MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelRangeType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Accepts only when the preceding step produced a pivot field; a pivot item is left to the
      ' sibling action below.
      If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      ' LabelRange is called on whatever object the previous result wraps, so the type check in
      ' CanHandle is what limits this call to pivot fields.
      Dim objResult = obj.LabelRange
      accessor.result = ExcelRangeType.Result(objResult)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  Public Class action_pivotitem_labelrange
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, ExcelRangeType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Mirrors the pivot field action: the only difference is the subject type id tested here.
      If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim objResult = obj.LabelRange
      accessor.result = ExcelRangeType.Result(objResult)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
