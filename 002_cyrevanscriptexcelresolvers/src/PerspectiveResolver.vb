' Handles Perspective on two different Excel subjects, a chart and a 3-D format. Each has its own
' action with its own result type. InitializeMetadata registers the chart action first and the 3-D
' format action second. Each action's CanHandle picks its own subject by the previous result's
' TypeId, and its Execute reads or writes Perspective through late binding. The subject and result
' lists are comma-joined in the same order, so a chart maps to IntegerType and a 3-D format maps
' to OfficeMsoTriStateType.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF export under IElementResolver makes this two-action resolver discoverable.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PerspectiveResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' The chart action is registered first; the subject and result lists below keep that same
        ' order.
        Dim action_chart_perspective As New action_chart_perspective(ResolverActionAttributes.None)
        _actions.Add(action_chart_perspective)

        Dim action_threedformat_perspective As New action_threedformat_perspective(ResolverActionAttributes.None)
        _actions.Add(action_threedformat_perspective)
    End Sub

    Public Class action_chart_perspective
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' For a chart the action declares IntegerType as its result.
            MyBase.New("chart", attributes, ExcelChartType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Boolean

            ' Accepts only chart results, so a 3-D format step falls through to the second action.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The integer is converted to text, so 30 reaches the late-bound Perspective
                ' setter as "30" after UndoubleQuotes.
                Dim scriptUndoubleQuotes As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim item As Object = accessor.prev.result.Obj
                item.Perspective = scriptUndoubleQuotes
                ' The chart itself stays the result after a write, which lets the chain continue
                ' on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim item1 As Object = accessor.prev.result.Obj
                Dim perspective As Object = item1.Perspective
                accessor.result = IntegerType.Result(perspective)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_threedformat_perspective
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The 3-D format action declares OfficeMsoTriStateType, from the imported office
            ' namespace, as its result.
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Boolean

            ' Matches only an ExcelThreeDFormatType result, so the two actions never claim the
            ' same subject.
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' This path takes accessor.value.AnyVal rather than a typed value, then converts
                ' it with CStr before UndoubleQuotes and the late-bound assignment.
                Dim scriptUndoubleQuotes As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim item As Object = accessor.prev.result.Obj
                item.Perspective = scriptUndoubleQuotes
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim item1 As Object = accessor.prev.result.Obj
                Dim perspective As Object = item1.Perspective
                ' A read wraps the raw Perspective value as an OfficeMsoTriStateType result, where
                ' the chart path uses IntegerType.
                accessor.result = OfficeMsoTriStateType.Result(perspective)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Perspective"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The list is comma-joined, chart first and 3-D format second, matching the order in
            ' which the actions are registered.
            Return ExcelChartType.Id & "," &
                   ExcelThreeDFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result types follow the same order as the subjects, so position one pairs with
            ' the chart and position two with the 3-D format.
            Return IntegerType.Id & "," &
                   OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.perspective"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "perspective"
        End Get
    End Property
End Class
