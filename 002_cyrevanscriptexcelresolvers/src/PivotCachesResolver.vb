' Navigates from an Excel workbook to its collection of pivot caches. Unlike the single-object
' resolvers, it derives from AbstractExcelCollectionResolver, but the nested action follows the
' same pattern. It accepts only a previous result typed as a workbook, reads PivotCaches
' late-bound, and wraps the collection in the pivot-caches script type so the next chain element
' can match on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.excel

<Export(GetType(IElementResolver))>
Public Class PivotCachesResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a_0 As New action_workbook_pivotcaches(ResolverActionAttributes.None)
        _actions.Add(a_0)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotCaches"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotCachesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotcaches"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivotcaches"
        End Get
    End Property

    Public Class action_workbook_pivotcaches
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)

            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelPivotCachesType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' The type id check is the whole gate, and the workbook object itself is not touched
            ' until Execute.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj1 As Object = accessor.prev.result.Obj
            ' This is a late-bound read of the collection object. An error raised by the host
            ' propagates out of Execute, and resolved is not set to True.
            Dim val As Object = obj1.PivotCaches
            accessor.result = ExcelPivotCachesType.Result( val )
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
