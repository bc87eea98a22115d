' Gives scripts the ConsolidationOptions value of an Excel worksheet. One worksheet action is
' registered, and CanHandle checks that the previous accessor result carries the worksheet type
' id. Execute reads the property from that result's object, wraps it as a generic object result,
' sets it on the accessor and marks it resolved.
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition
Imports cyrevan.script.reflect

<Export(GetType(IElementResolver))> _
Public Class ConsolidationOptionsResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim act1 = New action_worksheet_consolidationoptions(ResolverActionAttributes.None)
    _actions.Add(act1)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "ConsolidationOptions"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelWorksheetType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' Reported as a generic object id, the same id the action passes to its base constructor and
      ' uses when wrapping.
      Return ObjectType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.consolidationoptions"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "consolidationoptions"
    End Get
  End Property


  Public Class action_worksheet_consolidationoptions
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Relies on accessor.prev and its result being set; only the worksheet id passes.
      If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim result = obj.ConsolidationOptions
      ' The value is wrapped as it comes back, with no inspection or conversion, and resolved is
      ' set only after result has been assigned.
      accessor.result = ObjectType.Result(result)
      accessor.resolved = True
      Return accessor.result

    End Function

  End Class

End Class
