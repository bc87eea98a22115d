' Resolves the PictureFormat property for three Excel subjects: chart formats, shapes and shape
' ranges. InitializeMetadata adds one action per subject to _actions. Each action's CanHandle
' accepts only its own subject type id on the previous accessor's result. Every action reads
' PictureFormat from that result's object through late binding and wraps it with
' ExcelPictureFormatType.Result. All three paths therefore end in the same result type, stored on
' the accessor and flagged resolved.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class PictureFormatResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

#Region "actions"

        ' ChartFormat.PictureFormat
        Dim action_chartformat_pictureformat As New action_chartformat_pictureformat(0)
        _actions.Add(action_chartformat_pictureformat)

        ' Shape.PictureFormat
        Dim action_shape_pictureformat As New action_shape_pictureformat(0)
        _actions.Add(action_shape_pictureformat)

        ' ShapeRange.PictureFormat
        Dim action_shaperange_pictureformat As New action_shaperange_pictureformat(0)
        _actions.Add(action_shaperange_pictureformat)

#End Region ' actions

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PictureFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Three subject ids in the same order as the actions are registered: chart format,
            ' shape, then shape range.
            Return ExcelChartFormatType.Id & "," & ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' One result id is enough, because every action maps its value to the picture format
            ' type.
            Return ExcelPictureFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this shared Id as well, so the resolver can be named without an
            ' instance.
            Return "excel.pictureformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pictureformat"
        End Get
    End Property

#Region "actions"

    Public Class action_chartformat_pictureformat
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartformat", attributes, ExcelChartFormatType.Id, ExcelPictureFormatType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a chart format subject, and accessor.prev and its result must be set
            ' before this check runs.
            If accessor.prev.result.TypeId = ExcelChartFormatType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The late-bound PictureFormat read fails at run time, not at compile time, if the
            ' object lacks that member, and the accessor is then left unchanged.
            Dim chartformat As Object = accessor.prev.result.Obj
            ' params, actions
            Dim pv As Object = chartformat.PictureFormat
            ' mapping
            accessor.result = ExcelPictureFormatType.Result(pv)
            ' resolved is set only after the wrapped value is stored in accessor.result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_shape_pictureformat
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelPictureFormatType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Same read as the chart format action, applied to a single shape object.
            Dim shape As Object = accessor.prev.result.Obj
            ' params, actions
            Dim pv As Object = shape.PictureFormat
            ' mapping
            accessor.result = ExcelPictureFormatType.Result(pv)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_shaperange_pictureformat
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelPictureFormatType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Same read again, on a shape range. The value is wrapped with the same picture format
            ' type as for a single shape.
            Dim shaperange As Object = accessor.prev.result.Obj
            ' params, actions
            Dim pv As Object = shaperange.PictureFormat
            ' mapping
            accessor.result = ExcelPictureFormatType.Result(pv)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region ' actions

End Class
