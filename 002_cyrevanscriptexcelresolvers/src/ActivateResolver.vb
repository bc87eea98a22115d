' Maps the Activate call onto nine Excel script types, with one nested action per subject type,
' each added by InitializeMetadata to the inherited action list. Every action has the same shape.
' CanHandle compares the type id of the previous step's result with the action's own subject id.
' Execute calls Activate on that step's object, writes the wrapped outcome to accessor.result,
' then marks it resolved. The actions differ only in how they wrap the outcome: chart, OLE format,
' workbook and worksheet discard the return and yield EmptyType; pane yields BooleanType; chart
' object, OLE object, range and window yield ObjectType.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' Exported as an IElementResolver so MEF composition discovers it in the same way as the other
''' Excel resolvers.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class ActivateResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds one action per subject type, in the same order that SubjectTypeIds lists them, and
    ''' creates each with attributes value 0. A new Activate target therefore needs both an action
    ''' here and its type id in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_chart_activate As New action_chart_activate(0)
        _actions.Add(action_chart_activate)
        Dim action_chartobject_activate As New action_chartobject_activate(0)
        _actions.Add(action_chartobject_activate)
        Dim action_oleformat_activate As New action_oleformat_activate(0)
        _actions.Add(action_oleformat_activate)
        Dim action_oleobject_activate As New action_oleobject_activate(0)
        _actions.Add(action_oleobject_activate)
        Dim action_pane_activate As New action_pane_activate(0)
        _actions.Add(action_pane_activate)
        Dim action_range_activate As New action_range_activate(0)
        _actions.Add(action_range_activate)
        Dim action_window_activate As New action_window_activate(0)
        _actions.Add(action_window_activate)
        Dim action_workbook_activate As New action_workbook_activate(0)
        _actions.Add(action_workbook_activate)
        Dim action_worksheet_activate As New action_worksheet_activate(0)
        _actions.Add(action_worksheet_activate)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Activate"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of the nine subject type ids with no spaces around the separators, running
    ''' from chart first to worksheet last, one entry per registered action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id & "," &
                ExcelChartObjectType.Id & "," &
                ExcelOLEFormatType.Id & "," &
                ExcelOLEObjectType.Id & "," &
                ExcelPaneType.Id & "," &
                ExcelRangeType.Id & "," &
                ExcelWindowType.Id & "," &
                ExcelWorkbookType.Id & "," &
                ExcelWorksheetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined like SubjectTypeIds. These two ids cover the ObjectType and BooleanType
    ''' wrappers produced by the chart object, OLE object, pane, range and window actions.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.ObjectType.Id & "," & cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can name this resolver without an instance; TypeId returns the same
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.activate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "activate"
        End Get
    End Property

    ''' <summary>
    ''' Chart target. Activate is called only for its effect, and the step yields an EmptyType
    ''' result, as declared by the last base constructor argument.
    ''' </summary>
    Public Class action_chart_activate
        Inherits ElementResolverAction

        ''' <summary>
        ''' The base constructor receives a label, the attributes, the subject type id the action
        ''' accepts and the result type id it produces; every action in this class follows that
        ''' argument order.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("chart", attributes,
                ExcelChartType.Id,
                cyrevan.script.common.EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Selected only when the previous result carries the chart type id. No other argument
        ''' affects the decision, so two actions with the same subject id would both accept the same
        ''' input.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim chart = accessor.prev.result.Obj
            ' Any value returned by Activate is ignored, and EmptyType.Result() is stored in its
            ' place.
            chart.Activate()
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Chart object target. Unlike the chart action, it keeps the value returned by Activate and
    ''' wraps it as an ObjectType result.
    ''' </summary>
    Public Class action_chartobject_activate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("chartobject", attributes,
                ExcelChartObjectType.Id,
                cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Captures the Activate return in ret so that ObjectType.Result can wrap it; the accessor
        ''' is marked resolved only after the result is assigned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim chartobject = accessor.prev.result.Obj
            Dim ret = chartobject.Activate()
            accessor.result = cyrevan.script.common.ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' OLE format target, handled like the chart action: Activate is run for its effect and the
    ''' step yields an EmptyType result.
    ''' </summary>
    Public Class action_oleformat_activate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("oleformat", attributes,
                ExcelOLEFormatType.Id,
                cyrevan.script.common.EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Calls Activate on the OLE format object, then stores an empty result and sets resolved
        ''' once that result is in place.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim oleformat = accessor.prev.result.Obj
            oleformat.Activate()
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' OLE object target. The Activate return value is kept and wrapped with ObjectType.Result, in
    ''' the same way as the chart object action.
    ''' </summary>
    Public Class action_oleobject_activate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("oleobject", attributes,
                ExcelOLEObjectType.Id,
                cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Uses the previous step's object as the OLE object, and the wrapped return becomes both
        ''' the accessor's result and the method's return value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim oleobject = accessor.prev.result.Obj
            Dim ret = oleobject.Activate()
            accessor.result = cyrevan.script.common.ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Pane target, the only Activate action that yields a Boolean: its result id is BooleanType,
    ''' and Execute wraps the Activate return with BooleanType.Result.
    ''' </summary>
    Public Class action_pane_activate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("pane", attributes,
                ExcelPaneType.Id,
                cyrevan.script.common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPaneType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim pane = accessor.prev.result.Obj
            ' For example, when the previous step produced a pane, CanHandle matches on
            ' ExcelPaneType.Id, and the value returned by Activate here becomes a BooleanType
            ' result on the accessor.
            Dim ret = pane.Activate()
            accessor.result = cyrevan.script.common.BooleanType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Range target. Like the chart object action, it wraps the Activate return as an ObjectType
    ''' result.
    ''' </summary>
    Public Class action_range_activate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("range", attributes,
                ExcelRangeType.Id,
                cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads the range from the previous result, calls Activate, and stores the wrapped return
        ''' before marking the step resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim range = accessor.prev.result.Obj
            Dim ret = range.Activate()
            accessor.result = cyrevan.script.common.ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Window target. It keeps the Activate return as an ObjectType result, which matches the
    ''' result id passed to the base constructor.
    ''' </summary>
    Public Class action_window_activate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("window", attributes,
                ExcelWindowType.Id,
                cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Calls Activate on the window object from the previous step. The ActivatePrevious
        ''' resolver handles the same subject type with a different call.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim window = accessor.prev.result.Obj
            Dim ret = window.Activate()
            accessor.result = cyrevan.script.common.ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Workbook target. Activate is run for its effect only and the step yields an EmptyType
    ''' result.
    ''' </summary>
    Public Class action_workbook_activate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("workbook", attributes,
                ExcelWorkbookType.Id,
                cyrevan.script.common.EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Any return from Activate is discarded; EmptyType.Result() is stored and returned, and
        ''' resolved is set after the assignment.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim workbook = accessor.prev.result.Obj
            workbook.Activate()
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Worksheet target, handled like the workbook action: effect only, with an EmptyType result.
    ''' </summary>
    Public Class action_worksheet_activate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("worksheet", attributes,
                ExcelWorksheetType.Id,
                cyrevan.script.common.EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Calls Activate on the worksheet object from the previous step, then records an empty
        ''' result so the step still counts as resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim worksheet = accessor.prev.result.Obj
            worksheet.Activate()
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
