' Reads ColumnItems from a pivot cell and returns it typed as a pivot item list, and is exported
' via MEF as an IElementResolver. The resolver derives from AbstractExcelCollectionResolver and
' registers one action whose CanHandle accepts only pivot-cell results. Execute has no assignment
' branch and takes no parameters, so each call just wraps the current ColumnItems.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ColumnItemsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        ' The action is built with Nothing attributes and registered without parameters, unlike in
        ' ColorsResolver and ColumnDifferencesResolver.
        Dim action_pivotcell_columnitems As New action_pivotcell_columnitems(Nothing)
        _actions.Add(action_pivotcell_columnitems)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ColumnItems"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotCellType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is a list type distinct from the pivot-cell subject, so a step after
            ' this one sees a pivot item list.
            Return ExcelPivotItemListType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.columnitems"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "columnitems"
        End Get
    End Property
    Public Class action_pivotcell_columnitems
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelPivotItemListType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelPivotCellType.Id Then Return True
            Return False

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim prev_obj = accessor.prev.result.Obj
            Dim obj = prev_obj.ColumnItems
            accessor.result = ExcelPivotItemListType.Result(obj)
            ' Sets resolved and returns the same result that was stored on the accessor.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
