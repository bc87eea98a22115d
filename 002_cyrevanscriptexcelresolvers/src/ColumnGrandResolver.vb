' Gets or sets ColumnGrand on a pivot table as a boolean, and is exported via MEF as an
' IElementResolver. A single action accepts pivot-table results. Execute either reads ColumnGrand
' and wraps it with BooleanType, or, on assignment, writes the incoming value and keeps the pivot
' table as the step's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ColumnGrandResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_pivottable_columngrand As New action_pivottable_columngrand(Nothing)
        _actions.Add(action_pivottable_columngrand)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ColumnGrand"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Reads are typed with the common BooleanType rather than an Excel type.
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.columngrand"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "columngrand"
        End Get
    End Property
    Public Class action_pivottable_columngrand
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, cyrevan.script.common.BooleanType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only pivot-table results pass.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then

                ' The incoming value is taken from BooleanVal, not AnyVal as in the ColorType and
                ' Colors resolvers, and is then passed through UndoubleQuotes before assignment.
                Dim strparam_value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim prev_obj = accessor.prev.result.Obj
                prev_obj.ColumnGrand = strparam_value
                ' Returning the previous result means an assignment evaluates to the pivot table,
                ' so a chain can continue on the same table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prev_obj = accessor.prev.result.Obj
                Dim obj = prev_obj.ColumnGrand
                ' Reads leave the table unchanged; only the step's result changes to the boolean.
                accessor.result = cyrevan.script.common.BooleanType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function
    End Class
End Class
