' Publishes a MEF-exported element resolver named "PrintOut" for eight Excel object kinds: chart,
' charts, range, sheets, window, workbook, worksheet and worksheets. The read-only properties
' describe the resolver to its host through its display name, the comma-separated subject type ids
' it accepts, its result type, its stable id and its image key. InitializeMetadata fills the
' inherited _actions list with one action per subject kind, in the same order as SubjectTypeIds.
' Each action carries a fixed set of named parameter descriptors, all typed as ObjectType. The
' nested chart action answers CanHandle by checking the type id of the result produced by the
' preceding accessor step.
Imports cyrevan.script.common
Imports UIAOffice
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Partial Public Class PrintOutResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Returns the fixed display name "PrintOut". It differs from the shared Id "excel.printout",
    ''' so the two strings cannot stand in for each other.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PrintOut"
        End Get
    End Property

    ''' <summary>
    ''' Lists the accepted subject kinds as one string, with eight type ids joined by commas and no
    ''' spaces. The order (chart, charts, range, sheets, window, workbook, worksheet, worksheets) is
    ''' the same order in which InitializeMetadata appends its actions. Keep the two in step when
    ''' adding or removing a kind.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Line continuations build a single concatenated string. The result holds exactly
            ' seven commas, one between each pair of the eight ids.
            Return ExcelChartType.Id & "," & _
            ExcelChartsType.Id & "," & _
            ExcelRangeType.Id & "," & _
            ExcelSheetsType.Id & "," & _
            ExcelWindowType.Id & "," & _
            ExcelWorkbookType.Id & "," & _
            ExcelWorksheetType.Id & "," & _
            ExcelWorksheetsType.Id

        End Get
    End Property

    ''' <summary>
    ''' Reports a single result type, the generic ObjectType id, no matter which of the eight
    ''' subject kinds the action runs on.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance. TypeId below returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.printout"
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the shared Id instead of repeating the literal, so editing Id changes both the
    ''' instance-level and the type-level id together.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return PrintOutResolver.Id
        End Get
    End Property


    ''' <summary>
    ''' Returns one key, "printout", with no comma-separated list, unlike SubjectTypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "printout"
        End Get
    End Property

    ''' <summary>
    ''' Each call appends eight actions to the inherited _actions list and does not clear it first.
    ''' Every action receives From, To, Copies, Preview, ActivePrinter, PrintToFile, Collate and
    ''' PrToFileName, in that order. The sheets, workbook, worksheet and worksheets actions also add
    ''' IgnorePrintAreas as a ninth parameter. Every parameter is typed ObjectType.Id and built with
    ''' False as its third argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Typed by its full nested class name. The other seven actions are held in locals named
        ' the same as their own classes.
        Dim action As PrintOutResolver.action_chart_printout

        ' ResolverActionAttributes.None is passed to all eight actions built in this method, so
        ' none of them is created with extra attributes.
        action = New action_chart_printout(ResolverActionAttributes.None)
        ' Parameter order follows the order of the Add calls: From is first and PrToFileName is
        ' eighth for this action.
        Dim action_chart_printout_From As New ElementResolverParameter("From", ObjectType.Id, False)
        action.Add(action_chart_printout_From)
        Dim action_chart_printout_To As New ElementResolverParameter("To", ObjectType.Id, False)
        action.Add(action_chart_printout_To)
        Dim action_chart_printout_Copies As New ElementResolverParameter("Copies", ObjectType.Id, False)
        action.Add(action_chart_printout_Copies)
        Dim action_chart_printout_Preview As New ElementResolverParameter("Preview", ObjectType.Id, False)
        action.Add(action_chart_printout_Preview)
        Dim action_chart_printout_ActivePrinter As New ElementResolverParameter("ActivePrinter", ObjectType.Id, False)
        action.Add(action_chart_printout_ActivePrinter)
        Dim action_chart_printout_PrintToFile As New ElementResolverParameter("PrintToFile", ObjectType.Id, False)
        action.Add(action_chart_printout_PrintToFile)
        Dim action_chart_printout_Collate As New ElementResolverParameter("Collate", ObjectType.Id, False)
        action.Add(action_chart_printout_Collate)
        Dim action_chart_printout_PrToFileName As New ElementResolverParameter("PrToFileName", ObjectType.Id, False)
        action.Add(action_chart_printout_PrToFileName)
        ' The chart action is stored only after all eight of its parameters have been added to it.
        _actions.Add(action)

        ' The charts action repeats the chart action's eight parameters with identical names and
        ' types. Only the action class differs.
        Dim action_charts_printout As New action_charts_printout(ResolverActionAttributes.None)
        Dim action_charts_printout_From As New ElementResolverParameter("From", ObjectType.Id, False)
        action_charts_printout.Add(action_charts_printout_From)
        Dim action_charts_printout_To As New ElementResolverParameter("To", ObjectType.Id, False)
        action_charts_printout.Add(action_charts_printout_To)
        Dim action_charts_printout_Copies As New ElementResolverParameter("Copies", ObjectType.Id, False)
        action_charts_printout.Add(action_charts_printout_Copies)
        Dim action_charts_printout_Preview As New ElementResolverParameter("Preview", ObjectType.Id, False)
        action_charts_printout.Add(action_charts_printout_Preview)
        Dim action_charts_printout_ActivePrinter As New ElementResolverParameter("ActivePrinter", ObjectType.Id, False)
        action_charts_printout.Add(action_charts_printout_ActivePrinter)
        Dim action_charts_printout_PrintToFile As New ElementResolverParameter("PrintToFile", ObjectType.Id, False)
        action_charts_printout.Add(action_charts_printout_PrintToFile)
        Dim action_charts_printout_Collate As New ElementResolverParameter("Collate", ObjectType.Id, False)
        action_charts_printout.Add(action_charts_printout_Collate)
        Dim action_charts_printout_PrToFileName As New ElementResolverParameter("PrToFileName", ObjectType.Id, False)
        action_charts_printout.Add(action_charts_printout_PrToFileName)
        _actions.Add(action_charts_printout)

        ' The range action gets the same eight parameters as chart and charts, without
        ' IgnorePrintAreas.
        Dim action_range_printout As New action_range_printout(ResolverActionAttributes.None)
        Dim action_range_printout_From As New ElementResolverParameter("From", ObjectType.Id, False)
        action_range_printout.Add(action_range_printout_From)
        Dim action_range_printout_To As New ElementResolverParameter("To", ObjectType.Id, False)
        action_range_printout.Add(action_range_printout_To)
        Dim action_range_printout_Copies As New ElementResolverParameter("Copies", ObjectType.Id, False)
        action_range_printout.Add(action_range_printout_Copies)
        Dim action_range_printout_Preview As New ElementResolverParameter("Preview", ObjectType.Id, False)
        action_range_printout.Add(action_range_printout_Preview)
        Dim action_range_printout_ActivePrinter As New ElementResolverParameter("ActivePrinter", ObjectType.Id, False)
        action_range_printout.Add(action_range_printout_ActivePrinter)
        Dim action_range_printout_PrintToFile As New ElementResolverParameter("PrintToFile", ObjectType.Id, False)
        action_range_printout.Add(action_range_printout_PrintToFile)
        Dim action_range_printout_Collate As New ElementResolverParameter("Collate", ObjectType.Id, False)
        action_range_printout.Add(action_range_printout_Collate)
        Dim action_range_printout_PrToFileName As New ElementResolverParameter("PrToFileName", ObjectType.Id, False)
        action_range_printout.Add(action_range_printout_PrToFileName)
        _actions.Add(action_range_printout)

        ' The sheets action is the first in this method to take a ninth parameter.
        Dim action_sheets_printout As New action_sheets_printout(ResolverActionAttributes.None)
        Dim action_sheets_printout_From As New ElementResolverParameter("From", ObjectType.Id, False)
        action_sheets_printout.Add(action_sheets_printout_From)
        Dim action_sheets_printout_To As New ElementResolverParameter("To", ObjectType.Id, False)
        action_sheets_printout.Add(action_sheets_printout_To)
        Dim action_sheets_printout_Copies As New ElementResolverParameter("Copies", ObjectType.Id, False)
        action_sheets_printout.Add(action_sheets_printout_Copies)
        Dim action_sheets_printout_Preview As New ElementResolverParameter("Preview", ObjectType.Id, False)
        action_sheets_printout.Add(action_sheets_printout_Preview)
        Dim action_sheets_printout_ActivePrinter As New ElementResolverParameter("ActivePrinter", ObjectType.Id, False)
        action_sheets_printout.Add(action_sheets_printout_ActivePrinter)
        Dim action_sheets_printout_PrintToFile As New ElementResolverParameter("PrintToFile", ObjectType.Id, False)
        action_sheets_printout.Add(action_sheets_printout_PrintToFile)
        Dim action_sheets_printout_Collate As New ElementResolverParameter("Collate", ObjectType.Id, False)
        action_sheets_printout.Add(action_sheets_printout_Collate)
        Dim action_sheets_printout_PrToFileName As New ElementResolverParameter("PrToFileName", ObjectType.Id, False)
        action_sheets_printout.Add(action_sheets_printout_PrToFileName)
        ' IgnorePrintAreas is added only to the sheets, workbook, worksheet and worksheets
        ' actions. The chart, charts, range and window actions stop at eight parameters.
        Dim action_sheets_printout_IgnorePrintAreas As New ElementResolverParameter("IgnorePrintAreas", ObjectType.Id, False)
        action_sheets_printout.Add(action_sheets_printout_IgnorePrintAreas)

        ' The sheets action is stored with nine parameters, IgnorePrintAreas being last.
        _actions.Add(action_sheets_printout)

        ' The window action goes back to the eight-parameter set, matching chart, charts and
        ' range.
        Dim action_window_printout As New action_window_printout(ResolverActionAttributes.None)
        Dim action_window_printout_From As New ElementResolverParameter("From", ObjectType.Id, False)
        action_window_printout.Add(action_window_printout_From)
        Dim action_window_printout_To As New ElementResolverParameter("To", ObjectType.Id, False)
        action_window_printout.Add(action_window_printout_To)
        Dim action_window_printout_Copies As New ElementResolverParameter("Copies", ObjectType.Id, False)
        action_window_printout.Add(action_window_printout_Copies)
        Dim action_window_printout_Preview As New ElementResolverParameter("Preview", ObjectType.Id, False)
        action_window_printout.Add(action_window_printout_Preview)
        Dim action_window_printout_ActivePrinter As New ElementResolverParameter("ActivePrinter", ObjectType.Id, False)
        action_window_printout.Add(action_window_printout_ActivePrinter)
        Dim action_window_printout_PrintToFile As New ElementResolverParameter("PrintToFile", ObjectType.Id, False)
        action_window_printout.Add(action_window_printout_PrintToFile)
        Dim action_window_printout_Collate As New ElementResolverParameter("Collate", ObjectType.Id, False)
        action_window_printout.Add(action_window_printout_Collate)
        Dim action_window_printout_PrToFileName As New ElementResolverParameter("PrToFileName", ObjectType.Id, False)
        action_window_printout.Add(action_window_printout_PrToFileName)
        _actions.Add(action_window_printout)

        ' The workbook action takes the nine-parameter set, the same as sheets.
        Dim action_workbook_printout As New action_workbook_printout(ResolverActionAttributes.None)
        Dim action_workbook_printout_From As New ElementResolverParameter("From", ObjectType.Id, False)
        action_workbook_printout.Add(action_workbook_printout_From)
        Dim action_workbook_printout_To As New ElementResolverParameter("To", ObjectType.Id, False)
        action_workbook_printout.Add(action_workbook_printout_To)
        Dim action_workbook_printout_Copies As New ElementResolverParameter("Copies", ObjectType.Id, False)
        action_workbook_printout.Add(action_workbook_printout_Copies)
        Dim action_workbook_printout_Preview As New ElementResolverParameter("Preview", ObjectType.Id, False)
        action_workbook_printout.Add(action_workbook_printout_Preview)
        Dim action_workbook_printout_ActivePrinter As New ElementResolverParameter("ActivePrinter", ObjectType.Id, False)
        action_workbook_printout.Add(action_workbook_printout_ActivePrinter)
        Dim action_workbook_printout_PrintToFile As New ElementResolverParameter("PrintToFile", ObjectType.Id, False)
        action_workbook_printout.Add(action_workbook_printout_PrintToFile)
        Dim action_workbook_printout_Collate As New ElementResolverParameter("Collate", ObjectType.Id, False)
        action_workbook_printout.Add(action_workbook_printout_Collate)
        Dim action_workbook_printout_PrToFileName As New ElementResolverParameter("PrToFileName", ObjectType.Id, False)
        action_workbook_printout.Add(action_workbook_printout_PrToFileName)
        ' As for sheets, IgnorePrintAreas comes after PrToFileName, keeping it the ninth
        ' parameter.
        Dim action_workbook_printout_IgnorePrintAreas As New ElementResolverParameter("IgnorePrintAreas", ObjectType.Id, False)
        action_workbook_printout.Add(action_workbook_printout_IgnorePrintAreas)
        _actions.Add(action_workbook_printout)

        ' The worksheet action takes the nine-parameter set, the same as sheets and workbook.
        Dim action_worksheet_printout As New action_worksheet_printout(ResolverActionAttributes.None)
        Dim action_worksheet_printout_From As New ElementResolverParameter("From", ObjectType.Id, False)
        action_worksheet_printout.Add(action_worksheet_printout_From)
        Dim action_worksheet_printout_To As New ElementResolverParameter("To", ObjectType.Id, False)
        action_worksheet_printout.Add(action_worksheet_printout_To)
        Dim action_worksheet_printout_Copies As New ElementResolverParameter("Copies", ObjectType.Id, False)
        action_worksheet_printout.Add(action_worksheet_printout_Copies)
        Dim action_worksheet_printout_Preview As New ElementResolverParameter("Preview", ObjectType.Id, False)
        action_worksheet_printout.Add(action_worksheet_printout_Preview)
        Dim action_worksheet_printout_ActivePrinter As New ElementResolverParameter("ActivePrinter", ObjectType.Id, False)
        action_worksheet_printout.Add(action_worksheet_printout_ActivePrinter)
        Dim action_worksheet_printout_PrintToFile As New ElementResolverParameter("PrintToFile", ObjectType.Id, False)
        action_worksheet_printout.Add(action_worksheet_printout_PrintToFile)
        Dim action_worksheet_printout_Collate As New ElementResolverParameter("Collate", ObjectType.Id, False)
        action_worksheet_printout.Add(action_worksheet_printout_Collate)
        Dim action_worksheet_printout_PrToFileName As New ElementResolverParameter("PrToFileName", ObjectType.Id, False)
        action_worksheet_printout.Add(action_worksheet_printout_PrToFileName)
        Dim action_worksheet_printout_IgnorePrintAreas As New ElementResolverParameter("IgnorePrintAreas", ObjectType.Id, False)
        action_worksheet_printout.Add(action_worksheet_printout_IgnorePrintAreas)
        _actions.Add(action_worksheet_printout)

        ' The worksheets action is the last of the eight and also takes nine parameters.
        Dim action_worksheets_printout As New action_worksheets_printout(ResolverActionAttributes.None)
        Dim action_worksheets_printout_From As New ElementResolverParameter("From", ObjectType.Id, False)
        action_worksheets_printout.Add(action_worksheets_printout_From)
        Dim action_worksheets_printout_To As New ElementResolverParameter("To", ObjectType.Id, False)
        action_worksheets_printout.Add(action_worksheets_printout_To)
        Dim action_worksheets_printout_Copies As New ElementResolverParameter("Copies", ObjectType.Id, False)
        action_worksheets_printout.Add(action_worksheets_printout_Copies)
        Dim action_worksheets_printout_Preview As New ElementResolverParameter("Preview", ObjectType.Id, False)
        action_worksheets_printout.Add(action_worksheets_printout_Preview)
        Dim action_worksheets_printout_ActivePrinter As New ElementResolverParameter("ActivePrinter", ObjectType.Id, False)
        action_worksheets_printout.Add(action_worksheets_printout_ActivePrinter)
        Dim action_worksheets_printout_PrintToFile As New ElementResolverParameter("PrintToFile", ObjectType.Id, False)
        action_worksheets_printout.Add(action_worksheets_printout_PrintToFile)
        Dim action_worksheets_printout_Collate As New ElementResolverParameter("Collate", ObjectType.Id, False)
        action_worksheets_printout.Add(action_worksheets_printout_Collate)
        Dim action_worksheets_printout_PrToFileName As New ElementResolverParameter("PrToFileName", ObjectType.Id, False)
        action_worksheets_printout.Add(action_worksheets_printout_PrToFileName)
        Dim action_worksheets_printout_IgnorePrintAreas As New ElementResolverParameter("IgnorePrintAreas", ObjectType.Id, False)
        action_worksheets_printout.Add(action_worksheets_printout_IgnorePrintAreas)

        ' After this Add, _actions holds eight new entries, with chart first and worksheets last
        ' among them, mirroring the order in SubjectTypeIds.
        _actions.Add(action_worksheets_printout)

    End Sub

    Partial Public Class action_chart_printout
        Inherits ElementResolverAction

        ''' <summary>
        ''' Only the attributes vary per instance. The other three base arguments are fixed for
        ''' every chart action.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the fixed key "chart", the caller's attributes, ExcelChartType.Id and
            ' EmptyType.Id to the base action. The subject type given here is the same one that
            ' CanHandle tests for.
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Ignores resolver, scope and context and decides only from accessor.prev.result.TypeId.
        ''' For example, a preceding step whose result is typed ExcelChartType.Id gives True. A
        ''' preceding range step, with ExcelRangeType.Id, gives False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                ' The previous result is a chart, which matches the subject type this action was
                ' built with.
                Return True
            Else
                ' Any other type id falls through to here, including the other seven subject kinds
                ' that this resolver lists.
                Return False
            End If
        End Function

    End Class

End Class
