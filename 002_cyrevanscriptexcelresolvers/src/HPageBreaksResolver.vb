' Resolves the HPageBreaks member, turning a charts, sheets, worksheet or worksheets element into
' its horizontal page-break collection. InitializeMetadata registers one nested action per subject
' type. Each action's CanHandle accepts a step only when the previous result's TypeId equals that
' action's own subject id. Its Execute then reads HPageBreaks from the previous object by late
' binding and wraps the value with ExcelHPageBreaksType.Result. Reading is the only path: no
' action here assigns the member.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can discover it without an explicit reference.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class HPageBreaksResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' Actions are added in the same order as the ids in SubjectTypeIds. When a subject type is
        ' added or removed, change both places together so the advertised ids and the registered
        ' actions match.
        _actions.Add(New action_charts_hpagebreaks(ResolverActionAttributes.None))
        _actions.Add(New action_sheets_hpagebreaks(ResolverActionAttributes.None))
        _actions.Add(New action_worksheet_hpagebreaks(ResolverActionAttributes.None))
        _actions.Add(New action_worksheets_hpagebreaks(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HPageBreaks"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Builds a comma-separated list of the four subject ids with no spaces, such as
            ' "a,b,c,d" for ids a to d. Each entry is the id that exactly one of the nested
            ' actions compares against in CanHandle.
            Return ExcelChartsType.Id + "," + ExcelSheetsType.Id + "," + ExcelWorksheetType.Id + "," + ExcelWorksheetsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelHPageBreaksType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared, so callers can read the id without an instance. TypeId returns this same string, so
    ''' lookups by type and by instance agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.hpagebreaks"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hpagebreaks"
        End Get
    End Property
    ''' <summary>
    ''' The base constructor receives a label, the charts id as subject and the page-break
    ''' collection id as result. These are the same ids that CanHandle tests and Execute produces.
    ''' </summary>
    Class action_charts_hpagebreaks
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("charts", attributes, ExcelChartsType.Id, ExcelHPageBreaksType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result is compared. The wrapped object
            ' itself is not inspected until Execute runs.
            If accessor.prev.result.TypeId = ExcelChartsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' prev is declared As Object, so the HPageBreaks read below is bound at run time. An
            ' object lacking that member fails when the line runs, not at compile time.
            Dim prev As Object = accessor.prev.result.Obj
            Dim val As Object = prev.HPageBreaks
            ' Wrapping with ExcelHPageBreaksType.Result gives the next step the page-break
            ' collection type id. The flag is then set, and the same stored result is returned.
            accessor.result = ExcelHPageBreaksType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Performs the same read as the charts action, but CanHandle accepts only a previous result
    ''' that carries the sheets type id.
    ''' </summary>
    Class action_sheets_hpagebreaks
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, ExcelHPageBreaksType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSheetsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim val As Object = prev.HPageBreaks
            accessor.result = ExcelHPageBreaksType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Accepts a single worksheet: CanHandle returns True only for the worksheet type id, not the
    ''' worksheets collection id.
    ''' </summary>
    Class action_worksheet_hpagebreaks
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelHPageBreaksType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim val As Object = prev.HPageBreaks
            accessor.result = ExcelHPageBreaksType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Accepts the worksheets collection. The HPageBreaks lookup still happens by late binding on
    ''' whatever object that element wraps.
    ''' </summary>
    Class action_worksheets_hpagebreaks
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, ExcelHPageBreaksType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim val As Object = prev.HPageBreaks
            accessor.result = ExcelHPageBreaksType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
