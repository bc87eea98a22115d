' Exports a resolver named CommandBars with two actions: one for an Excel application and one for
' an Excel workbook. Both produce an Office CommandBars value. InitializeMetadata adds them in
' that order. For a step, the action whose CanHandle matches the previous result's type id is
' chosen. Its Execute reads CommandBars from the previous object, wraps it with
' OfficeCommandBarsType.Result, sets resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' 增加导出对应Office元素解析器的标记
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class CommandBarsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' 解析操作元数据定义。<br /> 允许属性设置，后面定义的元数据会替换前面定义的元素。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeMetadata()
        ' The application action is added first and the workbook action second; SubjectTypeIds
        ' lists the subjects in the same order.
        Dim a1 = New action_application_commandbars(Nothing)
        _actions.Add(a1)

        Dim a2 = New action_workbook_commandbars(Nothing)
        _actions.Add(a2)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CommandBars"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Two subject ids joined by a comma, application first, then workbook.
            Return ExcelApplicationType.Id & "," & ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Both actions share one result id, so a later step sees the same type whether the
            ' bars came from the application or from a workbook.
            Return OfficeCommandBarsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.commandbars"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "commandbars"
        End Get
    End Property


    Public Class action_application_commandbars
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, OfficeCommandBarsType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only an application result; workbook results are left to
        ''' action_workbook_commandbars.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim test = accessor.prev.result.Obj
            ' CommandBars is read from the application object, and the previous result itself is
            ' left unchanged.
            Dim collec2 = test.CommandBars
            accessor.result = OfficeCommandBarsType.Result(collec2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_workbook_commandbars
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, OfficeCommandBarsType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a workbook result; this is the only difference in selection between the two
        ''' actions.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim test = accessor.prev.result.Obj
            ' Reads CommandBars from the workbook object and wraps it exactly as the application
            ' action does, so later steps handle both the same way.
            Dim collec2 = test.CommandBars
            accessor.result = OfficeCommandBarsType.Result(collec2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
