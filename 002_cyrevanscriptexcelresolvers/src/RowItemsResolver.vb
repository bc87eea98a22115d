' Returns the RowItems of an Excel pivot cell as a pivot-item list. There is one action with no
' parameters, and Execute only reads. It takes the object from the previous result, reads RowItems
' and wraps the value with the pivot-item-list type id. The class derives from the collection
' resolver base, and its result type is a list rather than a single item.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RowItemsResolver
    Inherits AbstractExcelCollectionResolver
#Region " metadata "

    Public Class action_pivotcell_rowitems
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelPivotItemListType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only pivot-cell subjects are accepted; a pivot table or a range as the previous
            ' result gives False.
            If accessor.prev.result.TypeId = ExcelPivotCellType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim env = accessor.prev.result.Obj
            Dim result = env.RowItems

            ' The value is tagged as a pivot-item list, matching ResultTypeIds.
            accessor.result = ExcelPivotItemListType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim x As action_pivotcell_rowitems = Nothing

        x = New action_pivotcell_rowitems(Nothing)
        ' The action is registered without parameters.
        _actions.Add(x)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RowItems"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotCellType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelPivotItemListType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rowitems"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rowitems"
        End Get
    End Property
#End Region

End Class
