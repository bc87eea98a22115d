' Gets the AxisGroup member from three kinds of chart object: axes, chart groups and series.
' InitializeMetadata registers one action for each of these subject types, and SubjectTypeIds
' lists the same three ids joined by commas. Each action's CanHandle tests a different type id on
' the previous step's result, so no subject is accepted by more than one of them. The axis action
' only reads. The chart-group and series actions can also assign, and every read wraps the value
' as the axis-group result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.interop.excel

<Export(GetType(IElementResolver))> _
Public Class AxisGroupResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' Each action is built with the same attributes argument and added to _actions; the order
        ' here matches the order of ids in SubjectTypeIds.
        Dim a As action_axis_axisgroup = New action_axis_axisgroup(0)
        _actions.Add(a)
        Dim b As action_chartgroup_axisgroup = New action_chartgroup_axisgroup(0)
        _actions.Add(b)
        Dim c As action_series_axisgroup = New action_series_axisgroup(0)
        _actions.Add(c)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AxisGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The ids are joined with commas, so this one string covers all three subject types
            ' that the registered actions accept.
            Return ExcelAxisType.Id & "," & ExcelChartGroupType.Id & "," & ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlAxisGroupType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.axisgroup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "axisgroup"
        End Get
    End Property

    Public Class action_axis_axisgroup
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelXlAxisGroupType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelAxisType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' There is no isSettingValue branch, so this action reads AxisGroup and returns it wrapped
        ''' even when the script is assigning.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim ar As Object = o.AxisGroup
            accessor.result = ExcelXlAxisGroupType.Result(ar)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_chartgroup_axisgroup
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ExcelXlAxisGroupType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartGroupType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment this uses AnyVal rather than BooleanVal, removes surrounding double
            ' quotes, and writes the string late-bound. The chart group stays as the result so the
            ' chain can continue on it.
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o As Object = accessor.prev.result.Obj
                o.AxisGroup = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o0 As Object = accessor.prev.result.Obj
                Dim ar0 As Object = o0.AxisGroup
                ' The read wraps the raw COM value as the axis-group result type, the same type
                ' the axis action returns.
                accessor.result = ExcelXlAxisGroupType.Result(ar0)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_series_axisgroup
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ExcelXlAxisGroupType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelSeriesType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same logic as the chart-group action; the only difference is the subject type that
        ''' CanHandle accepts.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o As Object = accessor.prev.result.Obj
                o.AxisGroup = v
                ' Returning the series itself after a write means a following step works on the
                ' series, not on the group value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o0 As Object = accessor.prev.result.Obj
                Dim ar0 As Object = o0.AxisGroup
                accessor.result = ExcelXlAxisGroupType.Result(ar0)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
