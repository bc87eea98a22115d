' Navigates from a pivot cell to the pivot line on its column side. Its one action accepts a
' previous result typed as a pivot cell, as produced by the pivot-cell resolver. It reads
' PivotColumnLine late-bound and wraps the value as a pivot-line script object. Like the other
' navigation resolvers here, it ignores the setting flag and always reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.excel

<Export(GetType(IElementResolver))>
Public Class PivotColumnLineResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a_0 As New action_pivotcell_pivotcolumnline(ResolverActionAttributes.None)
        _actions.Add(a_0)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotColumnLine"
        End Get
    End Property

    ''' <summary>
    ''' This resolver shares the pivot-cell subject with the pivot cell type resolver, and the
    ''' actions of both use the same CanHandle type test.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotCellType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotLineType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotcolumnline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivotcolumnline"
        End Get
    End Property

    Public Class action_pivotcell_pivotcolumnline
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)

            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelPivotLineType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelPivotCellType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj1 As Object = accessor.prev.result.Obj
            ' Nothing here catches an error from the late-bound read, so it reaches the caller
            ' before resolved is set.
            Dim val As Object = obj1.PivotColumnLine
            accessor.result = ExcelPivotLineType.Result( val )
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
