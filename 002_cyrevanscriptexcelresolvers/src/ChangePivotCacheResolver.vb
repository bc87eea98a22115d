' Adds a script step that calls ChangePivotCache on an Excel pivot table from the previous step,
' passing a single PivotCache argument. InitializeMetadata registers the one pivot-table action,
' and CanHandle admits the step only when the previous result's type id is the pivot-table id.
' Execute parses the argument, applies it to the pivot table and ends with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ChangePivotCacheResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_pivottable_changepivotcache(0)
        ' PivotCache is declared with the generic object type id, so this resolver does no
        ' type-specific conversion before the value reaches ChangePivotCache.
        a.Add(New ElementResolverParameter("PivotCache", ObjectType.Id, False))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChangePivotCache"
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
            Return "excel.changepivotcache"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "changepivotcache"
        End Get
    End Property

    Public Class action_pivottable_changepivotcache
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
        ''' <summary>
        ''' param1 is parsed and forwarded without checking the parameter count. After the call, the
        ''' step resolves to an empty result rather than the pivot table.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            subject.ChangePivotCache(p1)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
