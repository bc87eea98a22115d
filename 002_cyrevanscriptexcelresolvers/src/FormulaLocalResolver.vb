' Handles the FormulaLocal step on a range or a chart series element, reading or assigning the
' property. InitializeMetadata registers two nested actions, range first and then series.
' SubjectTypeIds and ResultTypeIds list the matching subject ids and result ids, comma-joined.
' Each action's CanHandle compares the previous result's type id with its own subject id. Execute
' branches on accessor.isSettingValue. The range action takes AnyVal and returns ObjectType
' results. The series action takes StrVal and returns StringType results. After a set, both
' actions keep the previous element as the chain's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class FormulaLocalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Two actions with different subject ids. The range action comes first, then the series
        ' action.
        Dim a As New action_range_formulalocal(0)
        _actions.Add(a)
        Dim b As New action_series_formulalocal(0)
        _actions.Add(b)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FormulaLocal"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The ids are listed in the same order as the actions are registered.
            Return ExcelRangeType.Id _
               + "," + ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The range action produces Object and the series action produces String, so the two
            ' entries line up with the two subjects in order.
            Return ObjectType.Id _
               + "," + StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.formulalocal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "formulalocal"
        End Get
    End Property

    Class action_range_formulalocal
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The range action pairs the range subject with an Object result, matching its
            ' ObjectType.Result read.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The range action takes AnyVal, so the value is assigned without any string
                ' conversion being requested.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim rng = accessor.prev.result.Obj
                rng.FormulaLocal = v
                ' The range result is reused, so a later step still applies to the same range.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim rng = accessor.prev.result.Obj
                Dim t = rng.FormulaLocal
                ' Wrapped as ObjectType, the same as the other range actions in this document.
                accessor.result = ObjectType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Class action_series_formulalocal
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The series action declares a String result, unlike the range action, and its read
            ' branch below wraps the value with StringType.Result to match.
            MyBase.New("series", attributes, ExcelSeriesType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' StrVal is used, so the script value is requested as a string before
                ' UndoubleQuotes and assignment to the series.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim s = accessor.prev.result.Obj
                s.FormulaLocal = v
                ' The series stays the current element after a set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim s = accessor.prev.result.Obj
                Dim t = s.FormulaLocal
                ' The series formula is returned as a string result, which is why StringType
                ' appears in ResultTypeIds.
                accessor.result = StringType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
