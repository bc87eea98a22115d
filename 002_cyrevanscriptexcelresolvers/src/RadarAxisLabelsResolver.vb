' Exposes the radar axis labels of an Excel chart group as a tick-labels object for later steps in
' a script chain. The exported resolver registers one parameterless action. CanHandle accepts it
' only when the previous step produced a chart group. Execute reads RadarAxisLabels from that
' object and wraps it as an ExcelTickLabelsType result, so a following step has to accept the
' tick-labels type id to continue.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class RadarAxisLabelsResolver
    Inherits AbstractExcelResolver

#Region "Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim action_chartgroup_radaraxislabels As New action_chartgroup_radaraxislabels(ResolverActionAttributes.None)

        _actions.Add(action_chartgroup_radaraxislabels)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RadarAxisLabels"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is typed as tick labels rather than a type of its own, so it chains into
            ' whatever already resolves on ExcelTickLabelsType.
            Return ExcelTickLabelsType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id() As String
    Get
        Return "excel.radaraxislabels"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "radaraxislabels"
        End Get
    End Property

#End Region

#Region "RadarAxisLabels action"
    Public Class action_chartgroup_radaraxislabels
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ExcelTickLabelsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only chart group results pass. No parameters are checked because this action
            ' declares none.
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' The property is read from the object held by the previous result, and the value is
            ' kept untyped until it is wrapped.
            Dim h = obj.RadarAxisLabels

            ' Wrapping with ExcelTickLabelsType.Result gives the next step the type id that
            ' matches ResultTypeIds.
            accessor.result = ExcelTickLabelsType.Result(h)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

End Class
