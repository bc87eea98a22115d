Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SaveChartTemplateResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim actChart = New action_chart_savecharttemplate(0)
        actChart.Add(New ElementResolverParameter("Filename", StringType.Id, False))
        _actions.Add(actChart)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SaveChartTemplate"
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
            Return "excel.savecharttemplate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "savecharttemplate"
        End Get
    End Property

    Public Class action_chart_savecharttemplate
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The check compares type ids exactly, so a workbook or any other subject falls
            ' through to False.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim Filename = ScriptUtils.ParseAccessorParam(accessor.param1)
            subject.SaveChartTemplate(Filename)

            ' The chart result is replaced by an empty one, and anything returned by the call is
            ' dropped.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
