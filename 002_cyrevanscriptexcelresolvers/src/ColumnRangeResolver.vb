' Exports a collection resolver named ColumnRange that takes an Excel pivot table value and yields
' a range. Its single action is added to _actions in InitializeMetadata. Resolution runs in two
' steps: CanHandle checks that the previous step produced a pivot table, and Execute reads
' ColumnRange from that object and wraps it as a range result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' 增加导出对应Office元素解析器的标记
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class ColumnRangeResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' 解析操作元数据定义。<br /> 允许属性设置，后面定义的元数据会替换前面定义的元素。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeMetadata()
        ' Only one action exists, so pivot tables are the only subject this resolver can serve.
        Dim a1 = New action_pivottable_columnrange(Nothing)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ColumnRange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' Because the result id is the range type, the returned value can be accepted by actions in
    ''' this document that test for ExcelRangeType.Id, such as Columns and ColumnWidth.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.columnrange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "columnrange"
        End Get
    End Property


    Public Class action_pivottable_columnrange
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelRangeType.Id)
        End Sub

        ''' <summary>
        ''' Tests only the type id of the previous result; the object inside it is not inspected
        ''' before Execute runs.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim test = accessor.prev.result.Obj
            ' ColumnRange is read from the previous step's object and wrapped through
            ' ExcelRangeType.Result, so the accessor's result now carries the range type id.
            Dim collec2 = test.ColumnRange
            accessor.result = ExcelRangeType.Result(collec2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
