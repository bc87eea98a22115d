' Exposes IsCalculated for two subject kinds, pivot fields and pivot items, through one
' MEF-exported resolver. InitializeMetadata registers one action per subject type. Each action's
' CanHandle accepts only its own type id, so at most one of the two matches a given subject. Both
' actions only read: they take IsCalculated from the previous result's object and wrap it as a
' boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IsCalculatedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The pivot-field action is registered before the pivot-item action. Their type checks
        ' never overlap, so swapping the order would not change which action handles a subject.
        Dim action = New action_pivotfield_iscalculated(ResolverActionAttributes.NONE)
        _actions.Add(action)
        Dim action1 = New action_pivotitem_iscalculated(ResolverActionAttributes.NONE)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsCalculated"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-separated ids of the two subject types, one for each action registered in
            ' InitializeMetadata. Keep this list in step with those actions when adding or
            ' removing a subject type.
            Return ExcelPivotFieldType.Id + "," + ExcelPivotItemType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.iscalculated"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "iscalculated"
        End Get
    End Property

    Public Class action_pivotfield_iscalculated
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' No isSettingValue branch exists, so this action reads the property on every call and
            ' declares no parameters.
            Dim value = o.IsCalculated
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_pivotitem_iscalculated
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' Same read-only path as the pivot-field action; only the accepted subject type
            ' differs.
            Dim value = o.IsCalculated
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
