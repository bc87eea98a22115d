' Resolves the pivot cell behind an Excel range. One action accepts a previous result typed as a
' range, reads PivotCell late-bound and wraps it in the pivot-cell script type. That type is the
' subject of the pivot cell type and pivot column line resolvers in this set, so this resolver is
' the step that leads into them.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.excel

<Export(GetType(IElementResolver))>
Public Class PivotCellResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a_0 As New action_range_pivotcell(ResolverActionAttributes.None)
        _actions.Add(a_0)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotCell"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotCellType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotcell"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivotcell"
        End Get
    End Property

    Public Class action_range_pivotcell
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)

            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelPivotCellType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Any range passes this check, and whether the range actually yields a pivot cell is
            ' left to the late-bound read in Execute.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj1 As Object = accessor.prev.result.Obj
            Dim val As Object = obj1.PivotCell
            accessor.result = ExcelPivotCellType.Result( val )
            ' resolved is set only after the read and the wrap have both completed, so a failing
            ' read leaves the accessor unresolved.
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
