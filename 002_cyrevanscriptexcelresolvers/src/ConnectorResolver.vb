' Exposes the Connector flag of an Excel shape or shape range to scripts as an Office tri-state
' value rather than a plain Boolean. Two nested actions, registered in InitializeMetadata, each
' accept one subject type. CanHandle checks the type id of the previous accessor's result. Execute
' reads Connector from that result's object, wraps it with OfficeMsoTriStateType and marks the
' accessor resolved.
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition
Imports cyrevan.script.office
Imports cyrevan.script.reflect

''' <summary>
''' Exported through MEF as an IElementResolver; no metadata beyond the contract type is attached.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ConnectorResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim act1 = New action_shape_connector(ResolverActionAttributes.None)
    _actions.Add(act1)

    Dim act2 = New action_shaperange_connector(ResolverActionAttributes.None)
    _actions.Add(act2)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "Connector"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelShapeType.Id + "," + ExcelShapeRangeType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' Matches the result id that both actions pass to the base constructor, so the declared and
      ' produced types agree.
      Return OfficeMsoTriStateType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.connector"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "connector"
    End Get
  End Property


  Public Class action_shape_connector
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("shape", attributes, ExcelShapeType.Id, OfficeMsoTriStateType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Accepts only a plain shape; a shape range is handled by action_shaperange_connector
      ' instead.
      If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim result = obj.Connector
      ' The value is wrapped so that its TypeId is the tri-state id; the same wrapped object is
      ' stored on the accessor and returned.
      accessor.result = OfficeMsoTriStateType.Result(result)
      accessor.resolved = True
      Return accessor.result

    End Function

  End Class


  Public Class action_shaperange_connector
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, OfficeMsoTriStateType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Same check as the shape action but against the shape-range id, so a shape range never
      ' matches the shape action and the reverse.
      If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim result = obj.Connector
      accessor.result = OfficeMsoTriStateType.Result(result)
      accessor.resolved = True
      Return accessor.result

    End Function

  End Class

End Class
