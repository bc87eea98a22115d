' Resolves the ConnectorFormat member for script elements whose preceding value is an Excel shape
' or shape range. InitializeMetadata registers one nested action for each subject type. At
' evaluation, CanHandle compares the previous accessor result's type id with the action's subject.
' Execute then reads ConnectorFormat from the wrapped object and stores it back on the accessor as
' a connector-format result.
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition
Imports cyrevan.script.reflect

''' <summary>
''' The MEF export publishes this class under the IElementResolver contract so that a composition
''' container can discover it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ConnectorFormatResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' Both actions take no parameters and no special attributes; they differ only in which subject
  ''' type id they accept.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim act1 = New action_shape_connectorformat(ResolverActionAttributes.None)
    _actions.Add(act1)

    Dim act2 = New action_shaperange_connectorformat(ResolverActionAttributes.None)
    _actions.Add(act2)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "ConnectorFormat"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Comma-joined list of the two subject ids, for example the shape id, a comma and then the
      ' shape-range id; this is the same pair the actions check in CanHandle.
      Return ExcelShapeType.Id + "," + ExcelShapeRangeType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelConnectorFormatType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.connectorformat"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "connectorformat"
    End Get
  End Property


  Public Class action_shape_connectorformat
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelConnectorFormatType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Reads accessor.prev.result, so a previous element with a result must exist; any type id
      ' other than the shape id gives False.
      If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim result = obj.ConnectorFormat
      ' The raw ConnectorFormat value is wrapped so that it carries ExcelConnectorFormatType's id,
      ' and resolved is set only after result has been assigned.
      accessor.result = ExcelConnectorFormatType.Result(result)
      accessor.resolved = True
      Return accessor.result

    End Function

  End Class


  Public Class action_shaperange_connectorformat
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelConnectorFormatType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Same test as the shape action but against the shape-range id, so each of the two subject
      ' types reaches exactly one of these actions.
      If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim result = obj.ConnectorFormat
      accessor.result = ExcelConnectorFormatType.Result(result)
      accessor.resolved = True
      Return accessor.result

    End Function

  End Class

End Class
