' Exposes a Tab element that scripts can reach from either a chart or a worksheet, and returns
' that object's Tab wrapped as an ExcelTabType result. The class is exported through MEF as an
' IElementResolver, and InitializeMetadata registers one action per subject type in _actions. Each
' action's CanHandle checks the type id of the previous element's result, and its Execute reads
' Tab from that result's object and stores the wrapped value in the accessor. All state passes
' through the ElementAccessor: prev supplies the input, while result and resolved carry the
' outcome back.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Excel Tab resolver, subject type: ExcelChartType,ExcelWorksheetType, result type: ExcelTabType
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TabResolver
    Inherits AbstractExcelResolver

    Sub New()
    End Sub

    ''' <summary>
    ''' Registers two actions in the same order as the ids listed in SubjectTypeIds, chart first and
    ''' worksheet second; neither declares parameters, so both are plain reads with no assignment
    ''' branch.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' Tab : no parameter:
        _actions.Add(New action_chart_tab(0) _
        )

        ' Tab : no parameter:
        _actions.Add(New action_worksheet_tab(0) _
        )
    End Sub

    ''' <summary>
    ''' element name
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Tab"
        End Get
    End Property

    ''' <summary>
    ''' Tab property: subject type is ExcelChartType,ExcelWorksheetType
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the two subject ids with a bare comma into one string; each entry is the same
            ' id that one of the nested actions passes to its base constructor as its subject
            ' type.
            Return ExcelChartType.Id & "," & _
                ExcelWorksheetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Tab property: result type is ExcelTabType
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelTabType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId below returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.tab"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "tab"
        End Get
    End Property

    ' Tab action: chart.tab
    Public Class action_chart_tab
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelTabType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on the previous result's type id, so a worksheet result is rejected here
            ' and handled by action_worksheet_tab instead.
            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                Return True
            End If
            Return False
        End Function ' CanHandle
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute does no type check of its own and reads the previous object's Tab directly,
            ' so it depends on CanHandle having accepted a chart result first.
            Dim prev_result_obj = accessor.prev.result.Obj
            Dim result_obj = prev_result_obj.Tab
            accessor.result = ExcelTabType.Result(result_obj)
            ' Marks the element as resolved; the value returned is the same object just stored in
            ' accessor.result.
            accessor.resolved = True
            Return accessor.result
        End Function ' Execute
    End Class

    ' Tab action: worksheet.tab
    Public Class action_worksheet_tab
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelTabType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Same test as the chart action, keyed on the worksheet type id instead.
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
                Return True
            End If
            Return False
        End Function ' CanHandle
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The read is written the same way as the chart action's, so both subject types end up
            ' in the same ExcelTabType wrapper.
            Dim prev_result_obj = accessor.prev.result.Obj
            Dim result_obj = prev_result_obj.Tab
            accessor.result = ExcelTabType.Result(result_obj)
            accessor.resolved = True
            Return accessor.result
        End Function ' Execute
    End Class

End Class
