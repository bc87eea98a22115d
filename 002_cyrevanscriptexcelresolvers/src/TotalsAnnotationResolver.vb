' Lets scripts read and assign the Boolean TotalsAnnotation member of an Excel pivot table. MEF
' exports the class as an IElementResolver, and InitializeMetadata registers one action. That
' action accepts an element only after a pivot-table result, then branches on
' accessor.isSettingValue. A set writes the script's Boolean value into the pivot table and
' returns the pivot-table wrapper. A get wraps the current value with BooleanType.Result.
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class TotalsAnnotationResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_pivottable_totalsannotation = New action_pivottable_totalsannotation(0)
        _actions.Add(action_pivottable_totalsannotation)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TotalsAnnotation"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' BooleanType here matches the result id given to the action's constructor and the
            ' BooleanType.Result wrapping used in the read branch.
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.totalsannotation"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "totalsannotation"
        End Get
    End Property

    Public Class action_pivottable_totalsannotation : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' For example, a previous result typed ExcelPivotTableType.Id returns True, while a
            ' pivot-field result returns False.
            If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The value is taken as BooleanVal and still passed through
                ' ScriptUtils.UndoubleQuotes before it is assigned.
                Dim valueAny = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim objpart = accessor.prev.result.Obj
                objpart.TotalsAnnotation = valueAny
                ' A set yields the pivot-table wrapper as its result, not the Boolean that was
                ' just written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objpart = (accessor.prev.result.Obj)
                Dim obj = objpart.TotalsAnnotation
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
