' Gives scripts read and write access to a pivot table's MergeLabels flag as a boolean. MEF
' exports the resolver, which registers one action. That action's CanHandle admits only results
' tagged as pivot tables. Its Execute picks the assignment branch or the read branch from
' accessor.isSettingValue.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.resolvers

<Export(GetType(IElementResolver))> _
Public Class MergeLabelsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim pivottable_mergelabels = New action_pivottable_mergelabels(Nothing)
        _actions.Add(pivottable_mergelabels)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MergeLabels"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.mergelabels"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mergelabels"
        End Get
    End Property

    Public Class action_pivottable_mergelabels
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The declared result is a boolean. It applies to reads, while writes hand back the
            ' pivot table.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an exact match on the pivot table type id is accepted.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming value is taken through BooleanVal and then passed through
                ' UndoubleQuotes before it is assigned.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.MergeLabels = val
                ' A write yields the pivot table itself, so further steps can operate on the same
                ' table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.MergeLabels
                ' A read wraps the flag with BooleanType.Result, matching the ResultTypeIds
                ' declared above.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
