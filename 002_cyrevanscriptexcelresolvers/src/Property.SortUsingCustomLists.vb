' Exposes a pivot table's SortUsingCustomLists setting as a script element that can be read or
' assigned. The resolver is exported through MEF as an IElementResolver and registers one action
' in InitializeMetadata. That action accepts only a previous result whose TypeId is
' ExcelPivotTableType.Id. It then reads or writes the property on the wrapped object through late
' binding and records the outcome on the accessor.
Imports System
Imports System.ComponentModel.Composition
Imports System.Runtime.InteropServices

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SortUsingCustomListsResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' The subject and result type Ids that this action passes to its base constructor match
        ' SubjectTypeIds and ResultTypeIds below.
        Dim a_pivottable_sortusingcustomlists As New action_pivottable_sortusingcustomlists(ResolverActionAttributes.None)
        Me._actions.Add(a_pivottable_sortusingcustomlists)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SortUsingCustomLists"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.sortusingcustomlists"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sortusingcustomlists"
        End Get
    End Property

    Public Class action_pivottable_sortusingcustomlists
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type Id of the previous result in the chain; the
            ' resolver, scope and context arguments are not consulted.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' CStr on a Boolean yields the text "True" or "False", which then passes through
                ' ScriptUtils.UndoubleQuotes; the late-bound assignment receives that string, not
                ' a Boolean.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj
                obj.SortUsingCustomLists = value
                ' After a set, the pivot table result itself becomes the accessor's result, not
                ' the assigned value, so a chained access continues on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim value As Object = obj.SortUsingCustomLists
                ' A read wraps the raw late-bound property value with BooleanType.Result.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
