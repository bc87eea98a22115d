' Handles the FormulaArray step on a range element, both reading and assigning it. One nested
' action is registered. Its CanHandle accepts a previous result tagged with the range type id.
' Execute branches on accessor.isSettingValue. On a set, it takes the script value, passes it
' through ScriptUtils.UndoubleQuotes, assigns it to the range and keeps the range as the chain's
' result. On a get, it wraps the range's FormulaArray value as a generic object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class FormulaArrayResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_range_formulaarray(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FormulaArray"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is advertised as Object, not string, because the read branch wraps the
            ' value with ObjectType.Result.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.formulaarray"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "formulaarray"
        End Get
    End Property

    Class action_range_formulaarray
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Both branches set resolved to True; they differ only in what becomes the result.
            If accessor.isSettingValue Then
                ' AnyVal is used, so the script value is taken without an integer, string or
                ' boolean form being requested.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim rng = accessor.prev.result.Obj
                rng.FormulaArray = v
                ' The previous result is reused instead of the assigned value, so after a set the
                ' range stays the current element for any later step.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim rng = accessor.prev.result.Obj
                ' The property is read as-is and left untyped beyond the ObjectType wrapper.
                Dim t = rng.FormulaArray
                accessor.result = ObjectType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
