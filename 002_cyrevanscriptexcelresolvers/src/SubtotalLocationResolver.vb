' Lets a script call SubtotalLocation on an Excel pivot table with one location argument,
' producing an empty result. The exported resolver registers a single action with one parameter
' typed by ExcelXlSubtototalLocationTypeType. CanHandle admits the action only after a pivot table
' result, and Execute forwards the parsed argument through a late-bound call.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class SubtotalLocationResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivottable_subtotallocation As New action_pivottable_subtotallocation(Nothing)
        ' This is the only declared parameter and corresponds to accessor.param1, the one Execute
        ' reads.
        action_pivottable_subtotallocation.Add(New ElementResolverParameter("Location", ExcelXlSubtototalLocationTypeType.Id, False))
        _actions.Add(action_pivottable_subtotallocation)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SubtotalLocation"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.subtotallocation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "subtotallocation"
        End Get
    End Property

    Public Class action_pivottable_subtotallocation
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Unlike the other resolvers here, there is no parameter-count check or setter branch;
            ' every invocation parses param1 and calls the method.
            Dim target As Object = accessor.prev.result.Obj
            Dim location As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            target.SubtotalLocation(location)
            ' Any return value from the call is discarded, and the element resolves to an
            ' EmptyType result, matching ResultTypeIds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
