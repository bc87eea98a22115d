' Gives scripts get and set access to the ShowNegativeBubbles flag of an Excel chart group,
' registered as "excel.shownegativebubbles". The resolver carries one parameterless action.
' CanHandle matches it when the prior step yielded a chart group. Execute branches on
' isSettingValue: an assignment writes the converted value and passes the chart group through
' unchanged, while a read returns the current flag as a Boolean result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ShowNegativeBubblesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with attributes 0 and takes no parameters, so a script can only read
        ' or assign the property, not call it with arguments.
        Dim action_shownegativebubbles_chartgroup As New action_chartgroup_shownegativebubbles(0)
        _actions.Add(action_shownegativebubbles_chartgroup)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowNegativeBubbles"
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
            Return "excel.shownegativebubbles"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "shownegativebubbles"
        End Get
    End Property


    Public Class action_chartgroup_shownegativebubbles
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, BooleanType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The action applies only when the previous result's type id equals the chart group id
            ' that is also listed in SubjectTypeIds.
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming value is read through BooleanVal and ScriptUtils.UndoubleQuotes
                ' before being stored on the chart group.
                Dim b = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.ShowNegativeBubbles = b
                ' Returning the prior result instead of the written value keeps the chain
                ' positioned on the chart group after an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.ShowNegativeBubbles
                ' A read wraps the property value with BooleanType.Result, matching the Boolean id
                ' that the action was constructed with.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
