' Lets scripts read PageRangeCells from a pivot table and continue working on the returned cells
' as a range. Unlike the property resolvers above, the resolver derives from
' AbstractExcelCollectionResolver, and it registers one parameterless action. The engine checks
' CanHandle, which accepts only a pivot table as the previous result, and then calls Execute.
' Execute has no write branch, so it always reads the property and wraps the value with the range
' type.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class PageRangeCellsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_pivottable_pagerangecells

        ' A single action with no parameters is registered, so PageRangeCells takes no arguments.
        action = New action_pivottable_pagerangecells(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PageRangeCells"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pagerangecells"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PageRangeCellsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pagerangecells"
        End Get
    End Property

    Public Class action_pivottable_pagerangecells
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The range type id given as the result here matches ResultTypeIds, so later steps can
            ' resolve range members on the value.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelRangeType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Any previous result not typed as a pivot table is refused.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        'pv.PageRangeCells: property
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object
            Dim r As Object
            obj = accessor.prev.result.Obj
            ' This is a late-bound read, looked up by name on the wrapped object at run time.
            r = obj.PageRangeCells
            ' ExcelRangeType.Result tags the value as a range, so range resolvers such as
            ' OutlineLevel or PageBreak can accept it next.
            accessor.result = ExcelRangeType.Result(r)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
