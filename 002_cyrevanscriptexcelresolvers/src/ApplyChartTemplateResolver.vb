' Exports a script element resolver for MEF composition that applies a chart template file to an
' Excel chart. The nested action accepts only a preceding element that resolved to an Excel chart.
' It parses the first accessor parameter and calls ApplyChartTemplate on the chart. It then marks
' the accessor resolved with an empty result. InitializeMetadata declares the single Filename
' parameter and registers the action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ApplyChartTemplateResolver
    Inherits AbstractExcelResolver

    Public Class action_chart_applycharttemplate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a preceding chart result qualifies, so any other subject type is left for other
            ' resolvers.
            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The chart is held as Object, so the ApplyChartTemplate call below is late-bound and
            ' only checked at run time.
            Dim chart As Object = accessor.prev.result.Obj
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            chart.ApplyChartTemplate(p1)

            ' The action yields no value, so the accessor gets the empty result and is flagged
            ' resolved.
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_chart_applycharttemplate As New action_chart_applycharttemplate(ResolverActionAttributes.None)
        action_chart_applycharttemplate.Add(New ElementResolverParameter("Filename", StringType.Id, False))
        _actions.Add(action_chart_applycharttemplate)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ApplyChartTemplate"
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

    ''' <summary>
    ''' Shared so the type id can be read without an instance, and TypeId reuses it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.applycharttemplate"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ApplyChartTemplateResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "applycharttemplate"
        End Get
    End Property
End Class
