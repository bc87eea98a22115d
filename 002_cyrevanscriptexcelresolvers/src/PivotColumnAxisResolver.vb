' Navigates from an Excel pivot table to its column axis. The one action accepts only a previous
' result typed as a pivot table, reads PivotColumnAxis late-bound and returns it wrapped as a
' pivot-axis script object. Its CanHandle test is identical to the pivot cache resolver's, so the
' type check alone does not tell the two apart.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.excel

<Export(GetType(IElementResolver))>
Public Class PivotColumnAxisResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a_0 As New action_pivottable_pivotcolumnaxis(ResolverActionAttributes.None)
        _actions.Add(a_0)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotColumnAxis"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The pivot-axis id declared here is the TypeId that later chain elements see on this
            ' resolver's result.
            Return ExcelPivotAxisType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotcolumnaxis"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivotcolumnaxis"
        End Get
    End Property

    Public Class action_pivottable_pivotcolumnaxis
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)

            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelPivotAxisType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj1 As Object = accessor.prev.result.Obj
            Dim val As Object = obj1.PivotColumnAxis
            ' accessor.result is replaced rather than combined, so after this step the pivot table
            ' is no longer the current result.
            accessor.result = ExcelPivotAxisType.Result( val )
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
