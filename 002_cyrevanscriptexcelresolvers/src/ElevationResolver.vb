' Maps the chart property Elevation to a script element that can be both read and assigned. The
' single action registered in InitializeMetadata takes no parameters, and CanHandle accepts only a
' chart as the previous result. Execute branches on whether the script is assigning a value or
' reading one.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ElevationResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As action_chart_elevation

        act = New action_chart_elevation(ResolverActionAttributes.None)
        Me._actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Elevation"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.elevation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "elevation"
        End Get
    End Property

    Public Class action_chart_elevation
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment, the integer value is passed through UndoubleQuotes and written to the
            ' chart's Elevation through a late-bound property set.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                accessor.prev.result.Obj.Elevation = value
                ' After a set, the result is the chart itself rather than the new elevation. This
                ' allows a chain to keep accessing the same chart.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' On read, the current elevation is wrapped as an integer result, matching
                ' IntegerType.Id in ResultTypeIds.
                Dim value = accessor.prev.result.Obj.Elevation
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
