' Resolves ParentItem on a pivot-item result and yields another pivot-item result. Because the
' subject and result type ids are equal, the value produced is accepted by the same CanHandle
' check. ParentItem can therefore be repeated along a chain. The single action reads ParentItem
' from the previous result's object, wraps it with ExcelPivotItemType.Result and marks the
' accessor resolved. The class is exported through MEF as an IElementResolver.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class ParentItemResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the resolver's only action, which maps pivot items to pivot items.
        Dim action_pivotitem_parentitem = New action_pivotitem_parentitem(ResolverActionAttributes.None)
        _actions.Add(action_pivotitem_parentitem)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ParentItem"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotItemType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Returns the same id as SubjectTypeIds, so a resolved parent item can be resolved
            ' again.
            Return ExcelPivotItemType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.parentitem"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "parentitem"
        End Get
    End Property

    '====================== action_pivotitem_parentitem ==========================

    Class action_pivotitem_parentitem
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Uses the pivot-item id as both subject and result, in line with the resolver's own
            ' properties.
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, ExcelPivotItemType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only pivot-item results pass, including one produced by an earlier ParentItem step.
            If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sub_ = accessor.prev.result.Obj
            Dim ret = sub_.ParentItem
            ' Wraps the parent in the same type as its input, so item.ParentItem.ParentItem keeps
            ' resolving.
            accessor.result = ExcelPivotItemType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
