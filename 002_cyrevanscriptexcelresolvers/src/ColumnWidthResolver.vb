' Exports a resolver named ColumnWidth that lets a script both read and set the column width of an
' Excel range. Its one action checks that the previous step yielded a range. Execute then branches
' on the accessor's isSettingValue flag. On a write, it assigns the given value to ColumnWidth and
' passes the range on. On a read, it returns the width wrapped as a general object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' 增加导出对应Office元素解析器的标记
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class ColumnWidthResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' 解析操作元数据定义。<br /> 允许属性设置，后面定义的元数据会替换前面定义的元素。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_range_columnwidth(Nothing)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ColumnWidth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is the general object type, so a read hands back whatever
            ' ColumnWidth returns without converting it to a number type.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.columnwidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "columnwidth"
        End Get
    End Property


    Public Class action_range_columnwidth
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue divides Execute into a write path and a read path, and both paths
            ' mark the step resolved.
            If (accessor.isSettingValue) Then
                ' On a write, the script value in accessor.value.AnyVal is passed through
                ' ScriptUtils.UndoubleQuotes, and whatever that returns is assigned to
                ' ColumnWidth.
                Dim str = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim test = accessor.prev.result.Obj
                test.ColumnWidth = str
                ' After a write, the step's result is the previous range result itself, not the
                ' new width, so a chain continues on the same range.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim test = accessor.prev.result.Obj
                ' On a read, the width is wrapped with ObjectType.Result, matching the
                ' ResultTypeIds declared above.
                Dim v1 = test.ColumnWidth
                accessor.result = ObjectType.Result(v1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
