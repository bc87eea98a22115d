' Lets scripts read or set the Period of an Excel trendline as an integer element. There is one
' action, which applies only when the preceding step produced an ExcelTrendlineType. Its Execute
' branches on accessor.isSettingValue: a write assigns Period on the trendline's object and keeps
' that trendline as the result, and a read wraps the current Period as an IntegerType result. Both
' paths reach the object by late binding, so a missing member shows up only at run time.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF as an IElementResolver so the host can discover it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PeriodResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_trendline_period As New action_trendline_period(ResolverActionAttributes.None)
        _actions.Add(action_trendline_period)
    End Sub

    Public Class action_trendline_period
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Boolean

            ' The match uses only the TypeId of the previous result, so any trendline qualifies
            ' whatever the scope or context.
            If accessor.prev.result.TypeId = ExcelTrendlineType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The script's integer is made into text first, so a value of 3 arrives at the
                ' late-bound Period setter as "3", after UndoubleQuotes has processed it.
                Dim scriptUndoubleQuotes As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim item As Object = accessor.prev.result.Obj
                item.Period = scriptUndoubleQuotes
                ' Keeping the previous result lets a script continue working on the same trendline
                ' after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim item1 As Object = accessor.prev.result.Obj
                Dim period As Object = item1.Period
                accessor.result = IntegerType.Result(period)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Period"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelTrendlineType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Being Shared, Id gives "excel.period" without an instance; TypeId returns the same string
    ''' for an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.period"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "period"
        End Get
    End Property
End Class
