' Resolves the Fill member to a fill-format value for three kinds of subject: chart formats,
' shapes and shape ranges. Each subject has its own nested action, and InitializeMetadata
' registers all three in that order. Every action checks that the preceding result's type id
' matches its own subject, calls Fill on the wrapped object and wraps the return as an
' ExcelFillFormatType result. SubjectTypeIds advertises the same three ids as one comma-separated
' string, so the advertised list and the registered actions must change together when a subject is
' added or removed.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FillResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' This is the chart-format variant. Its key "chartformat" and its CanHandle check both rely on
    ''' ExcelChartFormatType.Id.
    ''' </summary>
    Public Class action_chartformat_fill : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartformat", attributes, ExcelChartFormatType.Id, ExcelFillFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a preceding result tagged as a chart format.
            If accessor.prev.result.TypeId = ExcelChartFormatType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Read-only: isSettingValue is not checked. The result is always tagged with the
        ''' fill-format type id, whatever object Fill hands back.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevValue = accessor.prev.result.Obj

            Dim value = prevValue.Fill()

            accessor.result = ExcelFillFormatType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' This is the shape variant. Its body matches the chart-format action; only the key and the
    ''' subject type id differ.
    ''' </summary>
    Public Class action_shape_fill : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelFillFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A shape range is a different type id, so this check rejects it and leaves it to
            ' action_shaperange_fill.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevValue = accessor.prev.result.Obj

            Dim value = prevValue.Fill()

            accessor.result = ExcelFillFormatType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' This is the shape-range variant. Its CanHandle compares against ExcelShapeRangeType.Id, so a
    ''' single shape never reaches it.
    ''' </summary>
    Public Class action_shaperange_fill : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelFillFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevValue = accessor.prev.result.Obj

            Dim value = prevValue.Fill()

            accessor.result = ExcelFillFormatType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Each action tests a different subject id, so registering all three lets one member name
    ''' serve every supported subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Methods
        _actions.Add(New action_chartformat_fill(ResolverActionAttributes.None))
        _actions.Add(New action_shape_fill(ResolverActionAttributes.None))
        _actions.Add(New action_shaperange_fill(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Fill"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The three ids are joined with commas and no spaces, in the same order as the actions
            ' in InitializeMetadata.
            Return ExcelChartFormatType.Id & "," & ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fill"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fill"
        End Get
    End Property

End Class
