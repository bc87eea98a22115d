' Exposes a PrintPreview operation to scripts for eight Excel object kinds: chart, charts, range,
' sheets, window, workbook, worksheet and worksheets. The resolver is exported through MEF as an
' IElementResolver. InitializeMetadata fills the inherited _actions list with one nested action
' per kind, and each action declares a single EnableChanges parameter. When a script element is
' resolved, an action's CanHandle checks the type id of the previous element's result, and Execute
' then calls PrintPreview on that result's object with zero or one argument. The range and window
' actions return the call's value wrapped as an object result, while the other six hand back the
' previous result unchanged.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PrintPreviewResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action per subject kind, in the same order as the ids joined in
    ''' SubjectTypeIds. Each action is built with attribute value 0 and gets its own new parameter
    ''' instance rather than sharing one.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As ElementResolverAction = New action_chart_printpreview(0)
        ' EnableChanges is described with ObjectType.Id, so the argument is not typed as a boolean
        ' at this layer; its text is converted only when Execute calls ParseAccessorParam.
        Dim p = New ElementResolverParameter("EnableChanges", ObjectType.Id, False)
        a.Add(p)
        _actions.Add(a)

        a = New action_charts_printpreview(0)
        p = New ElementResolverParameter("EnableChanges", ObjectType.Id, False)
        a.Add(p)
        _actions.Add(a)

        ' Range is one of the two actions constructed with ObjectType.Id as its result type, which
        ' matches its Execute returning PrintPreview's value instead of the subject.
        a = New action_range_printpreview(0)
        p = New ElementResolverParameter("EnableChanges", ObjectType.Id, False)
        a.Add(p)
        _actions.Add(a)

        a = New action_sheets_printpreview(0)
        p = New ElementResolverParameter("EnableChanges", ObjectType.Id, False)
        a.Add(p)
        _actions.Add(a)

        ' Window is the other action declared with ObjectType.Id as its result type, for the same
        ' reason as range.
        a = New action_window_printpreview(0)
        p = New ElementResolverParameter("EnableChanges", ObjectType.Id, False)
        a.Add(p)
        _actions.Add(a)

        a = New action_workbook_printpreview(0)
        p = New ElementResolverParameter("EnableChanges", ObjectType.Id, False)
        a.Add(p)
        _actions.Add(a)

        a = New action_worksheet_printpreview(0)
        p = New ElementResolverParameter("EnableChanges", ObjectType.Id, False)
        a.Add(p)
        _actions.Add(a)

        a = New action_worksheets_printpreview(0)
        p = New ElementResolverParameter("EnableChanges", ObjectType.Id, False)
        a.Add(p)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PrintPreview"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Builds the comma-separated list of the eight subject type ids, one for each action
            ' registered in InitializeMetadata, for example the chart id followed by a comma and
            ' the charts id. Adding a kind means adding both an action and an id here to keep the
            ' two in step.
            Return ExcelChartType.Id + "," + ExcelChartsType.Id + "," + ExcelRangeType.Id + "," + ExcelSheetsType.Id + "," + ExcelWindowType.Id + "," + ExcelWorkbookType.Id + "," + ExcelWorksheetType.Id + "," + ExcelWorksheetsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared and Shadows so the id can be read without an instance; TypeId returns this same
    ''' value, so the static and instance lookups agree.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.printpreview"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "printpreview"
        End Get
    End Property

    ' ---------------------------------------------

    Public Class action_chart_printpreview
        Inherits ElementResolverAction

        ''' <summary>
        ''' The fourth base argument is EmptyType.Id, and Execute produces no new value of its own:
        ''' it passes the previous result through.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Selects this action only when the preceding element evaluated to the Excel chart type.
        ''' Every action in this resolver applies the same exact-match test against its own subject
        ''' type id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only zero or one argument is handled. With two or more, neither branch runs,
            ' resolved is left as it was, and the unchanged accessor.result is returned.
            If (accessor.Has0Params) Then
                Dim obj = accessor.prev.result.Obj
                obj.PrintPreview()
                ' Returning the previous result keeps the chart as the subject, so a following
                ' element in the script acts on the same chart.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                ' The single script argument, which corresponds to the EnableChanges parameter, is
                ' converted by ParseAccessorParam and passed positionally as PrintPreview's first
                ' argument.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.PrintPreview(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ' ---------------------------------------------

    Public Class action_charts_printpreview
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("charts", attributes, ExcelChartsType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Same flow as the chart action, matched on the charts collection type; Execute passes the
        ''' collection through as the subject.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim obj = accessor.prev.result.Obj
                obj.PrintPreview()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.PrintPreview(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ' ---------------------------------------------

    Public Class action_range_printpreview
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Unlike the pass-through actions, this one replaces the subject with whatever
        ''' PrintPreview returns.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim res = obj.PrintPreview()
                ' ObjectType.Result wraps the raw return value, so a following element works on
                ' that value rather than on the range.
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = obj.PrintPreview(param1)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ' ---------------------------------------------

    Public Class action_sheets_printpreview
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Matches the sheets collection type; Execute passes the collection through unchanged
        ''' after the preview call.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSheetsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim obj = accessor.prev.result.Obj
                obj.PrintPreview()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.PrintPreview(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ' ---------------------------------------------

    Public Class action_window_printpreview
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Like the range action, the window action wraps PrintPreview's return value and makes it
        ''' the new subject in both the zero- and one-argument cases.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim res = obj.PrintPreview()
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = obj.PrintPreview(param1)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ' ---------------------------------------------

    Public Class action_workbook_printpreview
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches the workbook type; Execute keeps the workbook as the subject after
            ' previewing.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim obj = accessor.prev.result.Obj
                obj.PrintPreview()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.PrintPreview(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ' ---------------------------------------------

    Public Class action_worksheet_printpreview
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches the single worksheet type, which is separate from the worksheets collection
            ' handled by the last action.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim obj = accessor.prev.result.Obj
                obj.PrintPreview()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.PrintPreview(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ' ---------------------------------------------

    Public Class action_worksheets_printpreview
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same pass-through flow as the other collection actions. More than one argument leaves
        ''' the accessor unresolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim obj = accessor.prev.result.Obj
                obj.PrintPreview()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.PrintPreview(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
