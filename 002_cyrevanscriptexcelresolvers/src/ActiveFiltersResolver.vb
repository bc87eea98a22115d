' Resolves a script step named ActiveFilters by reading the ActiveFilters member of the pivot
' table produced by the previous step, and wraps what it gets as a pivot-filters result. The
' Export attribute lets a MEF container find the class as an IElementResolver. InitializeMetadata
' registers the one nested action. That action's CanHandle gates on the previous result's type id
' before Execute runs. Unlike the other resolvers here, it derives from
' AbstractExcelCollectionResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ActiveFiltersResolver
    Inherits AbstractExcelCollectionResolver

    Public Class action_pivottable_activefilters
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result type ids given here are the same ones the resolver reports
            ' through SubjectTypeIds and ResultTypeIds, so change both together.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelPivotFiltersType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an exact match on the previous step's type id is accepted; any other subject
            ' makes this action decline the step.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            Dim obj = subject.ActiveFilters
            accessor.result = ExcelPivotFiltersType.Result(obj)
            ' The step is read-only: no assigned value is consulted, and the accessor is marked
            ' resolved with the wrapped filters as its result.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_pivottable_activefilters(0)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActiveFilters"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotFiltersType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.activefilters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "activefilters"
        End Get
    End Property
End Class
