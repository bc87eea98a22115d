' Resolves a Legend step on a chart, and returns the chart's legend wrapped as an ExcelLegendType
' result. One parameterless nested action is registered in InitializeMetadata. Its CanHandle
' accepts only a previous result typed as a chart, and its Execute reads the Legend member through
' late binding. The ExcelLegendType result it produces is the subject type that the LegendEntries
' resolver accepts.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.enums

<Export(GetType(IElementResolver))> _
Public Class LegendResolver

    Inherits AbstractExcelResolver

    '
    ' Constructor
    ' 

    Public Sub New()
        MyBase.New()
    End Sub

    '
    ' InitializeMetadata
    ' 

    Protected Overrides Sub InitializeMetadata()

        ' action_chart_legend
        Dim action_chart_legend_0 As New action_chart_legend(0)
        ' Only one action is registered, so charts are the only subject this resolver serves.
        _actions.Add(action_chart_legend_0)

    End Sub

    ' 
    ' Name
    ' 

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Legend"
        End Get
    End Property

    ' 
    ' SubjectTypeIds
    ' 

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    ' 
    ' ResultTypeIds
    ' 

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is ExcelLegendType.Id, which lets the output of this step be the
            ' input to legend-based steps.
            Return ExcelLegendType.Id
        End Get
    End Property

    ' 
    ' Id
    ' 

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.legend"
        End Get
    End Property

    ' 
    ' TypeId
    ' 

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ' 
    ' ImageKeys
    ' 

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "legend"
        End Get
    End Property

    ' 
    ' action_chart_legend
    ' 

    Public Class action_chart_legend

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "chart" label and the two type ids mirror SubjectTypeIds and ResultTypeIds
            ' above.
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelLegendType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision depends only on the previous result's TypeId equalling
            ' ExcelChartType.Id.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' Late binding resolves Legend on whatever object the chart result holds; a missing
            ' member fails at run time.
            Dim value As Object = obj.Legend

            ' The Execute branch always sets resolved, because this action has no parameter
            ' branches.
            accessor.result = ExcelLegendType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
