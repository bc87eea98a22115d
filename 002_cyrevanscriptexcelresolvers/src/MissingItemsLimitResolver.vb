' Exposes the MissingItemsLimit property of a pivot-cache value to scripts, for both reading and
' assignment. InitializeMetadata registers one action with no parameters. When the previous step
' produced a pivot-cache value, Execute checks accessor.isSettingValue. On a set, it assigns the
' value text to the property and passes the pivot cache through as the result. On a get, it wraps
' the property's current value as an ExcelXlPivotTableMissingItemsType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an
''' IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MissingItemsLimitResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '起点为关键字 PivotCache 的Action
        Dim action_pivotcache_missingitemslimit As New action_pivotcache_missingitemslimit(0)
        ' No parameters are added, because Execute takes a new value from accessor.value rather
        ' than from a param slot.
        _actions.Add(action_pivotcache_missingitemslimit)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MissingItemsLimit"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotCacheType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPivotTableMissingItemsType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            ' Shared Shadows hides any base Id, so TypeId reports "excel.missingitemslimit".
            Return "excel.missingitemslimit"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "missingitemslimit"
        End Get
    End Property

    '起点为关键字 PivotCache 的Action
    Public Class action_pivotcache_missingitemslimit
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ExcelXlPivotTableMissingItemsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a preceding result typed as ExcelPivotCacheType, the same id as
            ' SubjectTypeIds, and returns False otherwise.
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' isSettingValue selects between assignment and read; both branches mark the accessor
            ' resolved.
            If accessor.isSettingValue Then
                ' The incoming value is converted with CStr and passed through UndoubleQuotes
                ' before it is assigned.
                Dim arg1 = cyrevan.script.common.ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim subj = accessor.prev.result.Obj
                subj.MissingItemsLimit = arg1
                ' After an assignment, the result stays the previous step's pivot-cache result
                ' rather than the new limit, so whatever follows still operates on the pivot
                ' cache.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subj = accessor.prev.result.Obj
                Dim ret = subj.MissingItemsLimit
                ' On a read, the current property value is wrapped with
                ' ExcelXlPivotTableMissingItemsType, matching ResultTypeIds.
                accessor.result = ExcelXlPivotTableMissingItemsType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


End Class
