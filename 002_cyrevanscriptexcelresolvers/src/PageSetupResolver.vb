' Turns a chart or worksheet result from the previous step of a script chain into that object's
' page setup. InitializeMetadata registers two actions in _actions, one per subject type. For a
' step, the action whose CanHandle accepts the previous result's type id runs Execute. Execute
' reads PageSetup from the previous result's object, wraps it with ExcelPageSetupType.Result,
' stores it on the accessor and flags the accessor as resolved. The class is exported through MEF
' as an IElementResolver, so it is found by composition rather than created by callers.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PageSetupResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Both actions use ResolverActionAttributes.None, and their subject ids are the same two that
    ''' SubjectTypeIds joins. A new subject type therefore needs both an action here and an entry in
    ''' that list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_chart_pagesetup = New action_chart_pagesetup(ResolverActionAttributes.None)
        _actions.Add(action_chart_pagesetup)
        Dim action_worksheet_pagesetup = New action_worksheet_pagesetup(ResolverActionAttributes.None)
        _actions.Add(action_worksheet_pagesetup)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PageSetup"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joins the two subject ids with a comma, giving "<chart id>,<worksheet id>".
            ' ResultTypeIds stays a single id because both actions yield a page setup.
            Return ExcelChartType.Id + "," + ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.pagesetup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pagesetup"
        End Get
    End Property

    '====================== action_chart_pagesetup ==========================

    Class action_chart_pagesetup
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The arguments are the lowercase subject name, the attributes, the subject type id
            ' this action accepts and the result type id it produces.
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelPageSetupType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed as a chart; worksheet results are left to the
            ' other action.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sub_ = accessor.prev.result.Obj
            Dim ret = sub_.PageSetup
            ' The page setup becomes the accessor's current result, so the next member in the
            ' chain is resolved against it rather than against the chart.
            accessor.result = ExcelPageSetupType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    '====================== action_worksheet_pagesetup ==========================

    Class action_worksheet_pagesetup
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelPageSetupType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Mirrors the chart check, accepting only results typed as a worksheet.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sub_ = accessor.prev.result.Obj
            Dim ret = sub_.PageSetup
            ' Uses the same wrapping as the chart action, so later steps get an identical
            ' page-setup result whichever subject it came from.
            accessor.result = ExcelPageSetupType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
