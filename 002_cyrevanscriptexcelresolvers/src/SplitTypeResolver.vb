' Lets a script read or assign the SplitType of an Excel chart group. The exported resolver adds
' one action when its metadata is initialized. That action accepts a step only when the previous
' result carries the chart-group type id. Execute branches on accessor.isSettingValue. Reads wrap
' the chart group's SplitType as the Excel chart-split-type type. Writes assign the script value
' and keep the chart group as the step's result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class SplitTypeResolver
    Inherits AbstractExcelResolver

#Region "工厂方法"
    Protected Overrides Sub InitializeMetadata()
        Dim action_chartgroup_splittype As New action_chartgroup_splittype(0)
        _actions.Add(action_chartgroup_splittype)
    End Sub
#End Region
#Region "EXCEL META DATA"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SplitType"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlChartSplitTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.splittype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "splittype"
        End Get
    End Property
#End Region

#Region "ACTIONS"
    Public Class action_chartgroup_splittype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed as "chartgroup", with the chart-group type as its subject and the
            ' chart-split-type type as its result.
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ExcelXlChartSplitTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
                Return True
#If DEBUG Then
            Else
                Debug.WriteLine(String.Format("{0}.can_handle={1}", Name, False))
#End If
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value comes from AnyVal rather than a typed getter and is passed through
                ' UndoubleQuotes. What that returns is assigned to SplitType without any further
                ' conversion here.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim chartgroup = accessor.prev.result.Obj
                chartgroup.SplitType = v
                ' A write leaves the chart group as the result, so the chain keeps the chart-group
                ' type id and does not switch to the split-type id.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim chartgroup = accessor.prev.result.Obj
                Dim res = chartgroup.SplitType()

                ' A read wraps the current SplitType with ExcelXlChartSplitTypeType, so the
                ' result's type id matches ResultTypeIds.
                accessor.result = ExcelXlChartSplitTypeType.Result(res)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
#End Region
End Class
