' Adds SetSourceData(Source[, PlotBy]) to scripts for values whose type id is ExcelChartType.Id.
' InitializeMetadata declares two parameters on one action: a range source and a PlotBy typed as
' ObjectType. Execute checks how many parameters the accessor carries and calls the one- or
' two-argument form by late binding on the wrapped chart. Unlike the other setters, it passes the
' previous result on as its own result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SetSourceDataResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_chart_setsourcedata = New action_chart_setsourcedata(Nothing)
        Dim param_Source_action_chart_setsourcedata = New ElementResolverParameter("Source", ExcelRangeType.Id, False)
        action_chart_setsourcedata.Add(param_Source_action_chart_setsourcedata)
        ' PlotBy is declared with ObjectType.Id, so any value type is accepted here; Execute uses
        ' it only when two parameters are supplied.
        Dim param_PlotBy_action_chart_setsourcedata = New ElementResolverParameter("PlotBy", ObjectType.Id, False)
        action_chart_setsourcedata.Add(param_PlotBy_action_chart_setsourcedata)
        _actions.Add(action_chart_setsourcedata)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SetSourceData"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.setsourcedata"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setsourcedata"
        End Get
    End Property

    Public Class action_chart_setsourcedata
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends only on the type id of the preceding element's result.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Has1Params is tested before Has2Params, so a single-argument call uses only Source and
        ''' leaves PlotBy out of the late-bound call.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' If neither check succeeds, no branch runs: SetSourceData is not called, resolved is
            ' left as it was, and whatever accessor.result already held is returned.
            If accessor.Has1Params Then

                ' result
                Dim result As Object = accessor.prev.result.Obj

                ' Parameters
                Dim Source_param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' do it
                result.SetSourceData(Source_param_1)

                ' The chart's own result is reused as this step's result, so a later step still
                ' receives the chart.
                accessor.result = accessor.prev.result

                accessor.resolved = True

            ElseIf accessor.Has2Params Then

                ' result
                Dim result As Object = accessor.prev.result.Obj

                ' Parameters
                Dim Source_param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With two parameters, param2 is parsed as PlotBy and both values go to the
                ' two-argument late-bound SetSourceData.
                Dim PlotBy_param_2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                ' do it
                result.SetSourceData(Source_param_1, PlotBy_param_2)

                ' As in the single-parameter branch, the chart result is handed on instead of an
                ' empty result.
                accessor.result = accessor.prev.result

                accessor.resolved = True

            End If

            ' Whichever branch ran, this returns the value stored in accessor.result.
            Return accessor.result
        End Function
    End Class
 
End Class
