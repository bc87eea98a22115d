' Resolves the Hyperlinks member, turning a chart, range or worksheet element into its hyperlink
' collection. InitializeMetadata registers one nested action per subject type. Each action's
' CanHandle accepts a step only when the previous result's TypeId equals its own subject id. Every
' Execute reads Hyperlinks from the previous object by late binding and wraps it with
' ExcelHyperlinksType.Result. The three actions differ only in the subject id they test.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute makes this class discoverable as an IElementResolver by a composition
''' container.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class HyperlinksResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' The three actions are registered in the same order as the ids in SubjectTypeIds. Adding a
    ''' subject type means adding both an action here and its id there.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_chart_hyperlinks(ResolverActionAttributes.None))
        _actions.Add(New action_range_hyperlinks(ResolverActionAttributes.None))
        _actions.Add(New action_worksheet_hyperlinks(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Hyperlinks"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' A comma-separated list of three subject ids, such as "a,b,c" for ids a, b and c.
            ' Each id is the one a single nested action checks in CanHandle.
            Return ExcelChartType.Id + "," + ExcelRangeType.Id + "," + ExcelWorksheetType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' All three actions share this collection result type, so later steps see the same
            ' type id whichever subject the collection came from.
            Return ExcelHyperlinksType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' TypeId returns this same shared string, so the type-level and instance-level ids
            ' agree.
            Return "excel.hyperlinks"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hyperlinks"
        End Get
    End Property
    ''' <summary>
    ''' Maps a chart, singular, to its hyperlink collection. The constructor passes the chart id as
    ''' subject and the hyperlink collection id as result.
    ''' </summary>
    Class action_chart_hyperlinks
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelHyperlinksType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An exact id comparison, so a charts collection id does not match here.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            ' prev is declared As Object, so Hyperlinks is bound at run time. The value is wrapped
            ' as the hyperlink collection type, and the step is marked resolved.
            Dim val As Object = prev.Hyperlinks
            accessor.result = ExcelHyperlinksType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Performs the same late-bound read as the chart action. CanHandle accepts only the range type
    ''' id.
    ''' </summary>
    Class action_range_hyperlinks
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelHyperlinksType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id is compared. A range is accepted whatever its size, because no
            ' property of the object is inspected here.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim val As Object = prev.Hyperlinks
            accessor.result = ExcelHyperlinksType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles a single worksheet. The worksheets collection id is not among the subject ids of
    ''' this resolver, so it matches none of the actions.
    ''' </summary>
    Class action_worksheet_hyperlinks
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelHyperlinksType.Id)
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
            ' This is the same read-and-wrap sequence as the other two actions. The result is set
            ' before resolved, and the stored result is returned.
            Dim val As Object = prev.Hyperlinks
            accessor.result = ExcelHyperlinksType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
