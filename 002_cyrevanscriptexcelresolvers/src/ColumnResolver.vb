' Exports a resolver named Column that serves two kinds of subject through two actions. One action
' handles Excel ranges and returns an integer. The other handles TextFrame2 values and returns a
' TextColumn2 value. InitializeMetadata adds both actions to _actions. For each step, the action
' whose CanHandle matches the previous result's type id is the one that reads Column from that
' object and wraps it for the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' 增加导出对应Office元素解析器的标记
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class ColumnResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' 解析操作元数据定义。<br /> 允许属性设置，后面定义的元数据会替换前面定义的元素。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeMetadata()
        ' Two actions share the name Column. The range action is added first, then the TextFrame2
        ' action, and the id lists below follow the same order.
        Dim a1 = New action_range_column(Nothing)
        _actions.Add(a1)

        Dim a2 = New action_textframe2_column(Nothing)
        _actions.Add(a2)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Column"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of both subject ids: the range id, then the TextFrame2 id.
            Return ExcelRangeType.Id & "," & ExcelTextFrame2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Result ids follow the subject order: a range yields an integer, and a TextFrame2
            ' yields a TextColumn2 value.
            Return IntegerType.Id & "," & OfficeTextColumn2Type.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.column"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "column"
        End Get
    End Property

    Public Class action_range_column
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Picks this action only for range subjects; TextFrame2 subjects are left to
        ''' action_textframe2_column.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim test = accessor.prev.result.Obj
            ' Column is read as a plain value and wrapped as an integer result; nothing is written
            ' to the range.
            Dim alist = test.Column
            accessor.result = IntegerType.Result(alist)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_textframe2_column
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, OfficeTextColumn2Type.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelTextFrame2Type.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim test = accessor.prev.result.Obj
            ' The same member name, Column, is read here, but the value is wrapped as a
            ' TextColumn2 result instead of an integer. What later steps receive therefore depends
            ' on which action matched.
            Dim alist = test.Column
            accessor.result = OfficeTextColumn2Type.Result(alist)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
