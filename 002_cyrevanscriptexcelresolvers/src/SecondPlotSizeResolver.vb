' Lets scripts read or assign the SecondPlotSize property of an Excel chart-group object. The
' exported resolver registers a single action with no parameter descriptions. Its getters give the
' name and type ids that pair this member with a chart-group subject and an integer result.
' Execute uses the accessor's isSettingValue flag to choose between writing the property and
' reading it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SecondPlotSizeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only the action is registered here, without parameter descriptions; the value for an
    ''' assignment comes from the accessor's value rather than from an argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' chartgroup.SecondPlotSize [ = long ]
        _actions.Add(New action_chartgroup_secondplotsize(ResolverActionAttributes.none))
    End Sub

    ''' <summary>
    ''' Gets the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SecondPlotSize"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.secondplotsize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "secondplotsize"
        End Get
    End Property

    Public Class action_chartgroup_secondplotsize
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the preceding result's type id decides, so the step must follow an expression
            ' that yielded a chart group.
            If (accessor.prev.result.TypeId = ExcelChartGroupType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' On assignment, the IntegerVal of the accessor's value, after passing through
            ' ScriptUtils.UndoubleQuotes, is written to the chart group. The accessor's result is
            ' then set to the previous step's result, the chart group itself, rather than to the
            ' assigned number.
            If (accessor.isSettingValue = True) Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.SecondPlotSize = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' When reading, the property's current value is wrapped with IntegerType.Result,
                ' which matches the integer result type this resolver declares.
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.SecondPlotSize
                accessor.result = IntegerType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
