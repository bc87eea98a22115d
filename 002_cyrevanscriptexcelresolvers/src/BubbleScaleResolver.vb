' Exposes the BubbleScale property of an Excel chart group to scripts, for reading and writing.
' InitializeMetadata registers a single action, and it is used only when the previous element in
' the chain is a chart group. A read wraps the late-bound property value as an integer result. A
' write assigns the value through late binding and leaves the chart group as the current element.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class BubbleScaleResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Registers the single chart-group action in the inherited list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_chartgroup_bubblescale As New action_chartgroup_bubblescale(Nothing)
        _actions.Add(_action_chartgroup_bubblescale)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BubbleScale"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartGroupType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared result type is integer, which matches what the read path produces.
            Return IntegerType.Id()
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.bubblescale"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "bubblescale"
        End Get
    End Property


    ''' <summary>
    ''' Handles BubbleScale when the previous element is a chart group.
    ''' </summary>
    Public Class action_chartgroup_bubblescale
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id(), IntegerType.Id())
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId() = ExcelChartGroupType.Id()) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is taken from the accessor's integer form, passed through
                ' ScriptUtils.UndoubleQuotes, and held as a String before it is assigned.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim v1 As Object = accessor.prev.result.Obj()
                ' Late-bound assignment, so the conversion from the string to the property's type
                ' happens at run time on the COM side.
                v1.BubbleScale = val
                ' After a write the chart group stays the chain's current element.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v1 As Object = accessor.prev.result.Obj()
                Dim v2 As Object = v1.BubbleScale()
                accessor.result = IntegerType.Result(v2)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
