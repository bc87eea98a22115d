' Resolves the ActiveChart property from an Excel application, window or workbook into a chart
' value. InitializeMetadata adds three nested actions, one per subject type, to the inherited
' action list. Each action's CanHandle compares the previous step's result type id with its own
' subject id. Execute reads ActiveChart from that step's object, wraps it with
' ExcelChartType.Result, stores it on the accessor and sets resolved. Because every action yields
' a chart, ResultTypeIds holds a single id while SubjectTypeIds lists three.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class ActiveChartResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registration order matches SubjectTypeIds: application, window, workbook. Each action gets
    ''' attributes value 0.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_activechart As New action_application_activechart(0)
        _actions.Add(action_application_activechart)
        Dim action_window_activechart As New action_window_activechart(0)
        _actions.Add(action_window_activechart)
        Dim action_workbook_activechart As New action_workbook_activechart(0)
        _actions.Add(action_workbook_activechart)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActiveChart"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined without spaces; it must stay in step with the three actions registered above.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id & "," &
                ExcelWindowType.Id & "," &
                ExcelWorkbookType.Id
        End Get
    End Property

    ''' <summary>
    ''' One result id is enough because all three actions wrap their value with
    ''' ExcelChartType.Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.activechart"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "activechart"
        End Get
    End Property

    ''' <summary>
    ''' Application subject: the chart comes from the application's ActiveChart property.
    ''' </summary>
    Public Class action_application_activechart
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("application", attributes,
                ExcelApplicationType.Id,
                ExcelChartType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only for a previous result typed as the Excel application; the other
        ''' arguments are ignored.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads ActiveChart as a property and passes its value straight to ExcelChartType.Result;
        ''' the accessor is marked resolved only after the result is stored.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim application = accessor.prev.result.Obj
            Dim ret = application.ActiveChart
            accessor.result = ExcelChartType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Window subject: the same property is read from a window object instead of the application.
    ''' </summary>
    Public Class action_window_activechart
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("window", attributes,
                ExcelWindowType.Id,
                ExcelChartType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Takes the window from the previous result, reads its ActiveChart, and stores and returns
        ''' the wrapped chart.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim window = accessor.prev.result.Obj
            Dim ret = window.ActiveChart
            accessor.result = ExcelChartType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Workbook subject, the third source of ActiveChart handled by this resolver.
    ''' </summary>
    Public Class action_workbook_activechart
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("workbook", attributes,
                ExcelWorkbookType.Id,
                ExcelChartType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' For example, a step that produced a workbook matches this action's CanHandle, and the
        ''' chart read here becomes the accessor's result, wrapped by ExcelChartType.Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim workbook = accessor.prev.result.Obj
            Dim ret = workbook.ActiveChart
            accessor.result = ExcelChartType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
