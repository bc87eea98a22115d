' Gives scripts read access to the DataTable of a chart and returns it wrapped as a data table
' result. MEF exports the class as an IElementResolver, and InitializeMetadata registers one
' action. That action's CanHandle accepts a step only when the previous result's TypeId is the
' chart type id, and its Execute reads the member by late binding.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DataTableResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_chart_datatable As New action_chart_datatable(ResolverActionAttributes.None)
        _actions.Add(action_chart_datatable)

    End Sub

    Public Class action_chart_datatable
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelDataTableType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute ignores isSettingValue and always reads. The wrapped table is stored on
        ''' accessor.result, where a following step finds it through its own prev.result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.DataTable
            accessor.result = ExcelDataTableType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataTable"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelDataTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' The string returned here is also what TypeId reports for instances.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.datatable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return DataTableResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "datatable"
        End Get
    End Property

End Class
