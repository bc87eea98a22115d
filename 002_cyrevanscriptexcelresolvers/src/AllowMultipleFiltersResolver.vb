' Lets a script read or write the AllowMultipleFilters flag of an Excel pivot table as a boolean.
' The nested action's CanHandle accepts only a previous result with the pivot table type id.
' Execute branches on the accessor's isSettingValue. When setting, it writes the incoming value to
' the wrapped object and keeps the pivot table as the result. When reading, it returns the flag as
' a boolean result. Both branches mark the accessor resolved before it is returned.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' MEF exports this resolver under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AllowMultipleFiltersResolver
    Inherits AbstractExcelResolver

    Public class action_pivottable_allowmultiplefilters
        Inherits ElementResolverAction

        Public Sub New ( attributes as ResolverActionAttributes )
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
            ' Only pivot table subjects are accepted; every other type id returns false.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then return true
            return false
        End Function

        Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) as Object
            ' isSettingValue decides between writing the flag and reading it.
            If (accessor.isSettingValue) Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim element = accessor.prev.result.Obj
                element.AllowMultipleFilters = value
                ' After the write the result is left as the pivot table itself rather than a
                ' boolean, so the expression still refers to its subject.
                accessor.result = accessor.prev.result
                accessor.resolved = true
            Else
                Dim element = accessor.prev.result.Obj
                ' Without a value to assign, the current flag is read and wrapped with
                ' BooleanType.Result.
                Dim val = element.AllowMultipleFilters
                accessor.result = BooleanType.Result(val)
                accessor.resolved = true
            End If
            ' Returns the same member set in either branch, since result and Result differ only in
            ' case.
            Return accessor.Result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with attributes 0 and appended to _actions.
        Dim action_pivottable_allowmultiplefilters as new action_pivottable_allowmultiplefilters(0)
        _actions.Add(action_pivottable_allowmultiplefilters)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            return "AllowMultipleFilters"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Must name the pivot table type id that CanHandle checks.
            return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            return "excel.allowmultiplefilters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            return "allowmultiplefilters"
        End Get
    End Property

End Class
