' Lets scripts read or write the PrintTitles flag of an Excel pivot table as a Boolean element.
' One action is registered, and it accepts a step only when the previous result has the
' pivot-table type id. On a read, it wraps the object's current value through BooleanType.Result.
' On a write, it assigns the script's value to the object and passes the pivot table itself on as
' the step's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' True to print the titles, or False if not.
''' Read/write Boolean.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PrintTitlesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only pivot tables are served, matching SubjectTypeIds below; the action is built with
        ' attributes value 0.
        Dim a0 As action_pivottable_printtitles = New action_pivottable_printtitles(0)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PrintTitles"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.printtitles"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "printtitles"
        End Get
    End Property

    Public Class action_pivottable_printtitles
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("pivottable", attributes, ExcelPivotTableType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The decision rests only on the previous result's type id; any value being assigned
            ' is not inspected here.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue selects between assignment and reading within the one action.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim pivottable = accessor.prev.result.Obj
                pivottable.PrintTitles = value

                ' After a write, the result is the pivot table rather than the Boolean, so a
                ' further step in the same expression still works on the pivot table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim pivottable = accessor.prev.result.Obj
                Dim value = pivottable.PrintTitles

                ' Read path: for example, a pivot table whose PrintTitles is True yields
                ' BooleanType.Result(True), marked resolved.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
