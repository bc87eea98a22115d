' Resolves a "Previous" step in a script chain by reading the Previous member of the object that
' the preceding step produced. The resolver is exported through MEF as an IElementResolver, and
' InitializeMetadata registers four actions: chart, comment, range and worksheet. Each action's
' CanHandle compares the preceding result's TypeId with its own subject type. Its Execute reads
' accessor.prev.result.Obj, wraps what Previous returns, and marks the accessor resolved. Chart
' and worksheet results are wrapped as generic objects, while comment and range results keep their
' own wrapper types.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "Previous"


''' <summary>
''' Previous
''' </summary>
<Export(GetType(IElementResolver))> Public Class PreviousResolver : Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Previous"
        End Get
    End Property

    ''' <summary>
    ''' Lists, joined by commas, the same four subject types that the actions registered in
    ''' InitializeMetadata match on in CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return String.Join(",", {ExcelChartType.Id, ExcelCommentType.Id, ExcelRangeType.Id, ExcelWorksheetType.Id})
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Covers the three wrapper types the actions produce. Chart and worksheet both yield
            ' ObjectType results, so Object appears only once.
            Return ObjectType.Id & "," & ExcelCommentType.Id & "," & ExcelRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns the same string for an
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.previous"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "previous"
        End Get
    End Property

    'Initialize metadata for resolver
    Protected Overrides Sub InitializeMetadata()
        'Add previous chart action
        Dim action_chart_previous As New action_chart_previous(ResolverActionAttributes.none)
        ' Each action is built with ResolverActionAttributes.none and takes its subject and result
        ' types from its own constructor.
        _actions.Add(action_chart_previous)
        'Add previous comment action
        Dim action_comment_previous As New action_comment_previous(ResolverActionAttributes.none)
        _actions.Add(action_comment_previous)
        'Add previous range action
        Dim action_range_previous As New action_range_previous(ResolverActionAttributes.none)
        _actions.Add(action_range_previous)
        'Add previous worksheet action
        Dim action_worksheet_previous As New action_worksheet_previous(ResolverActionAttributes.none)
        _actions.Add(action_worksheet_previous)
    End Sub

    ''' <summary>
    ''' Previous action for chart object
    ''' </summary>
    Public Class action_chart_previous : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the action name, the attributes, the type it accepts and the type
            ' it yields; for charts the yielded type is the generic Object type.
            MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Claims the step only when the preceding step produced a chart wrapper; any other
            ' type is left to the other actions.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True
            Return False
        End Function

        'Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Any exception raised when reading Previous on this object leaves Execute unhandled,
            ' and then resolved is not set.
            Dim app = accessor.prev.result.Obj
            Dim result = app.Previous
            ' Wrapped as a plain object rather than a chart, so this file's chart action will not
            ' match the value on a further Previous step.
            accessor.result = ObjectType.Result(result)
            ' Setting resolved signals that the step produced a value; the same result is also
            ' returned to the caller.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class 'End of chart.previous

    ''' <summary>
    ''' Previous action for comment object
    ''' </summary>
    Public Class action_comment_previous : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Accepts and yields the comment type, so Previous can be chained repeatedly to walk
            ' back through comments.
            MyBase.New("comment", attributes, ExcelCommentType.Id, ExcelCommentType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCommentType.Id Then Return True
            Return False
        End Function

        'Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim app = accessor.prev.result.Obj
            Dim result = app.Previous
            ' Keeping the comment wrapper is what lets action_comment_previous match again on the
            ' next chained step.
            accessor.result = ExcelCommentType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class 'End of comment.previous

    ''' <summary>
    ''' Previous action for range object
    ''' </summary>
    Public Class action_range_previous : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Range in, range out, like the comment action, so chained Previous steps keep
            ' resolving through this action.
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        'Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim app = accessor.prev.result.Obj
            Dim result = app.Previous
            ' Wrapped as a range, so later range-typed actions can continue from this value.
            accessor.result = ExcelRangeType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class 'End of range.previous

    ''' <summary>
    ''' Previous action for worksheet object
    ''' </summary>
    Public Class action_worksheet_previous : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Worksheets, like charts, declare a generic Object result rather than their own type.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        'Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim app = accessor.prev.result.Obj
            Dim result = app.Previous
            ' Because the result is an ObjectType, this action's CanHandle will not match it on a
            ' following Previous step.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class 'End of worksheet.previous


End Class
#End Region
