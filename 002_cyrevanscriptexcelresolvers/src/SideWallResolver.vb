' Lets a script step read the side wall of an Excel chart and returns it as a walls-typed value
' that further steps can navigate. The single action matches when the previous step produced a
' chart, and its Execute only reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SideWallResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()


        Dim action_chart_sidewall = New action_chart_sidewall(0)

        _actions.Add(action_chart_sidewall)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SideWall"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelWallsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sidewall"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sidewall"
        End Get
    End Property


    Public Class action_chart_sidewall
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            ' The base constructor receives the chart type as subject and the walls type as
            ' result, matching SubjectTypeIds and ResultTypeIds above.
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelWallsType.Id)

        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            ' There is no isSettingValue branch, so Execute performs this read on every call,
            ' including a call made while a value is being set.
            Dim this = accessor.prev.result.Obj

            Dim result_raw = this.SideWall
            ' Wrapping the value as ExcelWallsType gives it a type id that later steps can match
            ' on.
            accessor.result = ExcelWallsType.Result(result_raw)
            accessor.resolved = True

            Return accessor.result
        End Function


    End Class ' action_chart_sidewall

End Class ' SideWallResovler
