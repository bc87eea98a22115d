' Resolves ThreeD on four different kinds of Excel subject: chart format, shape, shape range and
' TextFrame2. Each yields an Excel ThreeDFormat value. InitializeMetadata registers one action per
' subject kind, and each action's CanHandle compares the previous result's type id against its own
' subject type id. The matching action reads ThreeD from the subject object, wraps it with
' ExcelThreeDFormatType.Result and marks the accessor resolved. All four actions are read-only and
' never consult isSettingValue.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ThreeDResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' Actions are added one per subject type. Each one accepts a previous result of only its own
  ''' type id, so supporting a new subject needs a new action here as well as an entry in
  ''' SubjectTypeIds.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action_chartformat_threed As New action_chartformat_threed(0)
    _actions.Add(action_chartformat_threed)

    Dim action_shape_threed As New action_shape_threed(0)
    _actions.Add(action_shape_threed)

    Dim action_shaperange_threed As New action_shaperange_threed(0)
    _actions.Add(action_shaperange_threed)

    Dim action_textframe2_threed As New action_textframe2_threed(0)
    _actions.Add(action_textframe2_threed)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "ThreeD"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Subject type ids are reported as one comma-separated string, built from the same four ids
      ' the actions test. Keep this list and the registered actions in step when adding or
      ' removing a subject.
      Return ExcelChartFormatType.Id + "," + ExcelShapeType.Id + "," + ExcelShapeRangeType.Id + "," + ExcelTextFrame2Type.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelThreeDFormatType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.threed"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return ThreeDResolver.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "threed"
    End Get
  End Property

  ''' <summary>
  ''' Handles ThreeD when the previous result is a chart format. It shares its body with the other
  ''' three actions and differs only in the subject type id it checks and passes to the base
  ''' constructor.
  ''' </summary>
  Public Class action_chartformat_threed
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("chartformat", attributes, ExcelChartFormatType.Id, ExcelThreeDFormatType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver,
                                        scope As Scope,
                                        context As ElementContext,
                                        accessor As ElementAccessor) As Boolean
      If (accessor.prev.result.TypeId = ExcelChartFormatType.Id) Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver,
                                      scope As Scope,
                                      context As ElementContext,
                                      accessor As ElementAccessor) As Object

      ' The subject object is taken from the previous result, and its ThreeD member is read on
      ' whatever object is stored there.
      Dim chartformat = accessor.prev.result.Obj
      Dim threeD = chartformat.ThreeD
      ' The returned object is wrapped as an ExcelThreeDFormat result, and the same result is
      ' stored on the accessor and returned.
      accessor.result = ExcelThreeDFormatType.Result(threeD)
      accessor.resolved = True
      Return accessor.result

    End Function
  End Class

  ''' <summary>
  ''' Handles ThreeD when the previous result is a shape; the read path matches the chart-format
  ''' action.
  ''' </summary>
  Public Class action_shape_threed
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelThreeDFormatType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver,
                                        scope As Scope,
                                        context As ElementContext,
                                        accessor As ElementAccessor) As Boolean
      ' A shape range result does not match here, because only the exact shape type id is
      ' accepted.
      If (accessor.prev.result.TypeId = ExcelShapeType.Id) Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver,
                                      scope As Scope,
                                      context As ElementContext,
                                      accessor As ElementAccessor) As Object

      Dim shape = accessor.prev.result.Obj
      Dim threeD = shape.ThreeD
      accessor.result = ExcelThreeDFormatType.Result(threeD)
      accessor.resolved = True
      Return accessor.result

    End Function
  End Class

  ''' <summary>
  ''' Handles ThreeD when the previous result is a shape range, which is kept separate from the
  ''' single-shape action because its subject type id differs.
  ''' </summary>
  Public Class action_shaperange_threed
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelThreeDFormatType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver,
                                        scope As Scope,
                                        context As ElementContext,
                                        accessor As ElementAccessor) As Boolean
      If (accessor.prev.result.TypeId = ExcelShapeRangeType.Id) Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver,
                                      scope As Scope,
                                      context As ElementContext,
                                      accessor As ElementAccessor) As Object

      ' ThreeD is read from the shape range object as is, with no per-shape iteration in this
      ' method.
      Dim shaperange = accessor.prev.result.Obj
      Dim threeD = shaperange.ThreeD
      accessor.result = ExcelThreeDFormatType.Result(threeD)
      accessor.resolved = True
      Return accessor.result

    End Function
  End Class

  ''' <summary>
  ''' Handles ThreeD when the previous result is a TextFrame2. It is registered last in
  ''' InitializeMetadata and listed last in SubjectTypeIds.
  ''' </summary>
  Public Class action_textframe2_threed
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, ExcelThreeDFormatType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver,
                                        scope As Scope,
                                        context As ElementContext,
                                        accessor As ElementAccessor) As Boolean
      If (accessor.prev.result.TypeId = ExcelTextFrame2Type.Id) Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver,
                                      scope As Scope,
                                      context As ElementContext,
                                      accessor As ElementAccessor) As Object

      Dim textframe2 = accessor.prev.result.Obj
      Dim threeD = textframe2.ThreeD
      accessor.result = ExcelThreeDFormatType.Result(threeD)
      ' Setting resolved to True marks this step as handled, even though a ThreeD read has no
      ' separate write branch.
      accessor.resolved = True
      Return accessor.result

    End Function
  End Class

End Class
