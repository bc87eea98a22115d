' Exposes a chart's GapDepth as an integer element that can be read or written, exported through
' MEF as an IElementResolver. The single action declares no parameters, and Execute chooses
' between assignment and read by the accessor's isSettingValue flag. A read wraps the chart's
' value as an integer result. A write returns the chart's own result, so the chain keeps pointing
' at the chart.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GapDepthResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' No parameters are added, because the element is used as a value rather than called with
        ' arguments.
        Dim action1 = New action_chart_gapdepth(ResolverActionAttributes.None)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GapDepth"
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
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.gapdepth"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returning the shared Id keeps the key in one place, and callers can also read it
            ' without an instance.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "gapdepth"
        End Get
    End Property

    Public Class action_chart_gapdepth
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action accepts only when the previous element's result has the chart type id,
            ' matching SubjectTypeIds.
            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' On a write, the integer is turned into text with CStr and passed through
                ' UndoubleQuotes before assignment. For example, an IntegerVal of 150 becomes the
                ' string 150 on its way to GapDepth.
                Dim workValue = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim workItself = accessor.prev.result.Obj
                workItself.GapDepth = workValue

                ' The result is the previous chart result, not the assigned number, so the next
                ' element in the chain still resolves against the chart.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim workItself = accessor.prev.result.Obj
                Dim workResult = workItself.GapDepth

                ' On a read, the chart's GapDepth is wrapped with IntegerType, matching
                ' ResultTypeIds.
                accessor.result = IntegerType.Result(workResult)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
