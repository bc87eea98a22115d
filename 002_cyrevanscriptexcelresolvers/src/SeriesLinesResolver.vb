' Exposes SeriesLines as a read-only script element on an Excel chart group. The class is exported
' through MEF as an IElementResolver. InitializeMetadata registers a single nested action. That
' action's CanHandle accepts a chain step only when the previous element resolved to a chart
' group. Its Execute reads SeriesLines from that object and wraps the value as an Excel
' series-lines result. Name, SubjectTypeIds and ResultTypeIds repeat the same subject and result
' pairing that the action's constructor declares.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SeriesLinesResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is created with ResolverActionAttributes.None and is added to the inherited
        ' _actions list, the only entry this resolver registers.
        Dim action1 As New action_chartgroup_serieslines(ResolverActionAttributes.None)
        _actions.Add(action1)
    End Sub

    Public Class action_chartgroup_serieslines : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives a label plus the subject type id, chart group, and the
            ' result type id, series lines.
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ExcelSeriesLinesType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the element before this one resolved to a chart group; every
        ''' other subject type falls through to False.
        ''' </summary>
        Public Overrides Function [CanHandle](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only a read path exists here, because accessor.isSettingValue is never consulted.
            Dim subObj = accessor.prev.result.Obj
            Dim repVal = subObj.SeriesLines
            Dim result = ExcelSeriesLinesType.Result(repVal)

            ' Storing the wrapped value and setting resolved marks this step of the chain as
            ' finished; the same result is also returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SeriesLines"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelSeriesLinesType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared Id, so the resolver's identity is the same whether it is read
    ''' from the class or from an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.serieslines"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "serieslines"
        End Get
    End Property
End Class
