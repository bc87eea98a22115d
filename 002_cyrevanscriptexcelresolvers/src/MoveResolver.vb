' Exposes Move on Excel charts, chart collections, sheet collections, worksheets and worksheet
' collections as one script element named Move. InitializeMetadata registers five actions, one per
' subject type, and each declares Before and After parameters typed as generic objects. At run
' time each action's CanHandle accepts only its own subject type id. Its Execute picks a branch by
' argument count, converts each argument with ScriptUtils.ParseAccessorParam and calls Move on the
' subject. The subject is then left as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MoveResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Move"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject list is the five type ids joined by commas with no spaces, in the order
            ' chart, charts, sheets, worksheet, worksheets. It mirrors the five actions registered
            ' in InitializeMetadata, so adding a subject means changing both.
            Return ExcelChartType.Id & "," & ExcelChartsType.Id & "," & ExcelSheetsType.Id & "," & ExcelWorksheetType.Id & "," & ExcelWorksheetsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared result is EmptyType, but each Execute branch that runs stores the
            ' previous result, so the moved object stays the current value in the chain.
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared element id, also returned by TypeId, so other code can refer to MoveResolver.Id
    ''' without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.move"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "move"
        End Get
    End Property

    ''' <summary>
    ''' Each block builds one action, adds Before and then After, and appends the action to
    ''' _actions. The Add order puts Before first and After second, the same order in which Execute
    ''' reads param1 and param2.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'chart.Move(Before, After)
        Dim action_chart_move As New action_chart_move(0)
        ' Both parameters are typed ObjectType.Id. Execute converts whatever arrives through
        ' ParseAccessorParam rather than checking its type.
        Dim parameter_chart_move_before As New ElementResolverParameter("Before", ObjectType.Id, False)
        action_chart_move.Add(parameter_chart_move_before)
        Dim parameter_chart_move_after As New ElementResolverParameter("After", ObjectType.Id, False)
        action_chart_move.Add(parameter_chart_move_after)
        _actions.Add(action_chart_move)
        'charts.Move(Before, After)
        Dim action_charts_move As New action_charts_move(0)
        Dim parameter_charts_move_before As New ElementResolverParameter("Before", ObjectType.Id, False)
        action_charts_move.Add(parameter_charts_move_before)
        Dim parameter_charts_move_after As New ElementResolverParameter("After", ObjectType.Id, False)
        action_charts_move.Add(parameter_charts_move_after)
        _actions.Add(action_charts_move)
        'Sheets.Move(Before, After)
        Dim action_sheets_move As New action_sheets_move(0)
        Dim parameter_sheets_move_before As New ElementResolverParameter("Before", ObjectType.Id, False)
        action_sheets_move.Add(parameter_sheets_move_before)
        Dim parameter_sheets_move_after As New ElementResolverParameter("After", ObjectType.Id, False)
        action_sheets_move.Add(parameter_sheets_move_after)
        _actions.Add(action_sheets_move)
        'worksheet.Move(Before, After)
        Dim action_worksheet_move As New action_worksheet_move(0)
        Dim parameter_worksheet_move_before As New ElementResolverParameter("Before", ObjectType.Id, False)
        action_worksheet_move.Add(parameter_worksheet_move_before)
        Dim parameter_worksheet_move_after As New ElementResolverParameter("After", ObjectType.Id, False)
        action_worksheet_move.Add(parameter_worksheet_move_after)
        _actions.Add(action_worksheet_move)
        'worksheets.Move(Before, After)
        Dim action_worksheets_move As New action_worksheets_move(0)
        Dim parameter_worksheets_move_before As New ElementResolverParameter("Before", ObjectType.Id, False)
        action_worksheets_move.Add(parameter_worksheets_move_before)
        Dim parameter_worksheets_move_after As New ElementResolverParameter("After", ObjectType.Id, False)
        action_worksheets_move.Add(parameter_worksheets_move_after)
        _actions.Add(action_worksheets_move)
    End Sub
    ''' <summary>
    ''' The element name, subject type id and EmptyType result id passed to the base constructor
    ''' must stay in step with the type id that CanHandle checks below.
    ''' </summary>
    Public Class action_chart_move
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Exact type id comparison on the preceding element's result; a chart collection or a
            ' worksheet is left to its own action.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Branches are tried by argument count: zero calls Move with no arguments, one passes
            ' Before only, and two passes Before and After. For example, a script Move(x, y)
            ' reaches the third branch with x as param1 and y as param2.
            If accessor.Has0Params Then
                'chart.Move
                Dim chart = accessor.prev.result.Obj
                ' Move is called with no arguments; what happens next is left to the underlying
                ' object.
                chart.Move()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                'chart.Move(Before)
                Dim chart = accessor.prev.result.Obj
                ' ParseAccessorParam turns the script argument into the value handed to Move; in
                ' this file every argument reaches Move only through that conversion.
                Dim Before = ScriptUtils.ParseAccessorParam(accessor.param1)
                chart.Move(Before)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                'chart.Move(Before, After)
                Dim chart = accessor.prev.result.Obj
                Dim Before = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim After = ScriptUtils.ParseAccessorParam(accessor.param2)
                chart.Move(Before, After)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' If the argument count matches none of the three branches, nothing is called,
            ' resolved is left untouched, and whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same pattern as the chart action, bound to the chart collection type; only the subject id
    ''' and the element name differ.
    ''' </summary>
    Public Class action_charts_move
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The element name charts and ExcelChartsType.Id here must agree with the check in
            ' CanHandle.
            MyBase.New("charts", attributes, ExcelChartsType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                'charts.Move
                Dim charts = accessor.prev.result.Obj
                charts.Move()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                'charts.Move(Before)
                Dim charts = accessor.prev.result.Obj
                Dim Before = ScriptUtils.ParseAccessorParam(accessor.param1)
                charts.Move(Before)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                'charts.Move(Before, After)
                Dim charts = accessor.prev.result.Obj
                Dim Before = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim After = ScriptUtils.ParseAccessorParam(accessor.param2)
                charts.Move(Before, After)
                ' The collection, not a single chart, becomes the result again.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles the sheet collection type; its Execute follows the same three-branch argument-count
    ''' scheme.
    ''' </summary>
    Public Class action_sheets_move
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSheetsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                'Sheets.Move
                Dim Sheets = accessor.prev.result.Obj
                Sheets.Move()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                'Sheets.Move(Before)
                Dim Sheets = accessor.prev.result.Obj
                Dim Before = ScriptUtils.ParseAccessorParam(accessor.param1)
                Sheets.Move(Before)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                'Sheets.Move(Before, After)
                Dim Sheets = accessor.prev.result.Obj
                Dim Before = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim After = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' With two arguments both are parsed before Move is called, so a failing
                ' conversion of After stops the call before anything is moved.
                Sheets.Move(Before, After)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Single worksheet subject, told apart from the Sheets and Worksheets collection actions by
    ''' its type id alone.
    ''' </summary>
    Public Class action_worksheet_move
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only ExcelWorksheetType.Id is accepted; a worksheet that arrives under another type
            ' id goes to a different action or to none.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' As in the other actions, arguments are converted in the order Before then After before
        ''' the call, so a single argument is always taken as Before.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                'worksheet.Move
                Dim worksheet = accessor.prev.result.Obj
                worksheet.Move()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                'worksheet.Move(Before)
                Dim worksheet = accessor.prev.result.Obj
                Dim Before = ScriptUtils.ParseAccessorParam(accessor.param1)
                worksheet.Move(Before)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                'worksheet.Move(Before, After)
                Dim worksheet = accessor.prev.result.Obj
                Dim Before = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim After = ScriptUtils.ParseAccessorParam(accessor.param2)
                worksheet.Move(Before, After)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' The last registered action, for the worksheet collection type.
    ''' </summary>
    Public Class action_worksheets_move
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
        ''' Repeats the branch structure of the other four actions; a change to argument handling in
        ''' one of them has to be copied to all five.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                'worksheets.Move
                Dim worksheets = accessor.prev.result.Obj
                worksheets.Move()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                'worksheets.Move(Before)
                Dim worksheets = accessor.prev.result.Obj
                Dim Before = ScriptUtils.ParseAccessorParam(accessor.param1)
                worksheets.Move(Before)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                'worksheets.Move(Before, After)
                Dim worksheets = accessor.prev.result.Obj
                Dim Before = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim After = ScriptUtils.ParseAccessorParam(accessor.param2)
                worksheets.Move(Before, After)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' Returns the worksheets result on success, or the accessor's prior result when no
            ' branch ran.
            Return accessor.result
        End Function
    End Class
End Class
