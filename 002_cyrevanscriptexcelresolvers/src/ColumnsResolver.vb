' Exports a collection resolver named Columns with three actions, for Excel application, range and
' worksheet subjects. Every action produces a range result. InitializeMetadata adds the actions in
' that order. For a step, the action whose CanHandle matches the previous result's type id is
' chosen. Its Execute reads Columns from the previous object, wraps the value with
' ExcelRangeType.Result, sets resolved and returns it. Since every output is a range, the result
' can be passed to the range action again or to the other range resolvers in this document.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' 增加导出对应Office元素解析器的标记
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class ColumnsResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' 解析操作元数据定义。<br /> 允许属性设置，后面定义的元数据会替换前面定义的元素。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeMetadata()
        ' The actions are added as application, range, worksheet; SubjectTypeIds lists the
        ' subjects in the same order.
        Dim a1 = New action_application_columns(Nothing)
        _actions.Add(a1)

        Dim a2 = New action_range_columns(Nothing)
        _actions.Add(a2)

        Dim a3 = New action_worksheet_columns(Nothing)
        _actions.Add(a3)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Columns"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Three subject ids joined by commas in the order application, range, worksheet. All
            ' three map to the single range result id below.
            Return ExcelApplicationType.Id & "," & ExcelRangeType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.columns"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "columns"
        End Get
    End Property


    Public Class action_application_columns
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelRangeType.Id)
        End Sub

        ''' <summary>
        ''' Selected only when the previous step produced an application value.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim test = accessor.prev.result.Obj
            ' Columns is read from the application object; the collection is tagged with the range
            ' type, not a separate collection type.
            Dim collec2 = test.Columns
            accessor.result = ExcelRangeType.Result(collec2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_range_columns
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result are both the range type, so a Columns result can feed another
            ' Columns step, as in a chain of two Columns calls on one range.
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim test = accessor.prev.result.Obj
            ' Reads Columns from the range in the previous result; the source range is left as the
            ' earlier step's result and is not modified.
            Dim alist = test.Columns
            accessor.result = ExcelRangeType.Result(alist)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheet_columns
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Selected only when the previous step produced a worksheet value.
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim test = accessor.prev.result.Obj
            Dim alist = test.Columns
            ' Worksheet columns are wrapped the same way as range and application columns, so
            ' later steps cannot tell from the type id which subject they came from.
            accessor.result = ExcelRangeType.Result(alist)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
