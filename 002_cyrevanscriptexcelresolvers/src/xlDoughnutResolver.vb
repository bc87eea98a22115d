' Resolves the script constant xlDoughnut, under the ExcelXlChartTypeType subject, to the integer
' -4120. Unlike the other chart-type constants here, the value is negative. InitializeMetadata
' adds one public action that accepts only argument-free references. Its Execute stores the
' integer result on the accessor, flags it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

''' <summary>
''' Exported through MEF under IElementResolver, so composition includes it automatically.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDoughnutResolver
Inherits AbstractExcelResolver

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xldoughnut"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDoughnut"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Public)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
    Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids match the outer overrides and should change together with
            ' them.
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only references with no parameters qualify.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The negative literal -4120 passes through IntegerType.Result unchanged, with no sign
            ' handling or offset.
            Dim result As Result = IntegerType.Result(-4120) 'xlDoughnut
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
