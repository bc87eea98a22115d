' Lets scripts read and assign the HasHiLoLines flag of an Excel chart group. The exported
' resolver registers one action named "chartgroup", which takes a chart-group subject and gives a
' Boolean result. CanHandle checks the previous step's type id. Execute then writes the flag when
' a value is being set, leaving the chart group as the result, or reads it into a Boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class HasHiLoLinesResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasHiLoLines"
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
            Return "excel.hashilolines"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hashilolines"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Registers only the chart-group action, matching the one id in SubjectTypeIds.
        Dim action_chartgroup_hashilolines As New action_chartgroup_hashilolines(0)
        _actions.Add(action_chartgroup_hashilolines)
    End Sub

    Public Class action_chartgroup_hashilolines
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' Requires the previous result to carry exactly the chart-group type id; any other id
            ' returns False.
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, _
                                          accessor As ElementAccessor) As Object
            ' After a write, the accessor's result is reset to the previous chart-group result, so
            ' the resolved element is still the chart group.
            If accessor.isSettingValue Then
                ' Applies ScriptUtils.UndoubleQuotes to the value's BooleanVal and assigns the
                ' outcome to HasHiLoLines.
                Dim argval = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.HasHiLoLines = argval
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' On a read, the current HasHiLoLines value is wrapped with BooleanType.Result and
                ' the accessor is marked resolved.
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.HasHiLoLines
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
