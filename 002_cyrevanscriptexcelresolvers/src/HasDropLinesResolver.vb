' Lets scripts read and assign the HasDropLines flag of an Excel chart group. The exported
' resolver registers one action under the name "chartgroup". CanHandle admits only a previous
' result typed as a chart group. Execute chooses between writing and reading on isSettingValue. A
' write leaves the chart group as the result, and a read yields a Boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class HasDropLinesResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasDropLines"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasdroplines"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasdroplines"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Registers a single action, because only the chart-group id appears in SubjectTypeIds.
        Dim action_chartgroup_hasdroplines As New action_chartgroup_hasdroplines(0)
        _actions.Add(action_chartgroup_hasdroplines)
    End Sub

    Public Class action_chartgroup_hasdroplines
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' An exact type-id match on the previous result; anything else is declined.
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, _
                                          accessor As ElementAccessor) As Object
            ' The write branch assigns the flag and then sets the accessor's result back to the
            ' chart-group result, not to the value written.
            If accessor.isSettingValue Then
                ' BooleanVal from the accessor's value is passed through
                ' ScriptUtils.UndoubleQuotes before the assignment.
                Dim argval = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.HasDropLines = argval
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' The read branch turns the current HasDropLines value into a BooleanType result.
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.HasDropLines
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
