' Reads and writes the ChartStyle of an Excel chart for the script engine, exported through MEF as
' an IElementResolver. Its single action accepts a previous result of the chart type. On
' assignment, it strips quotes from the assigned value and writes it to ChartStyle, passing the
' chart on as the result. On read, it wraps the current ChartStyle as the generic object type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.excel
Imports cyrevan.script.common
Imports cyrevan.script

<Export(GetType(IElementResolver))> _
Public Class ChartStyleResolver
    Inherits AbstractExcelResolver

    Protected Overloads Overrides Sub InitializeMetadata()
        Dim a = New action_chart_chartstyle(0)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ChartStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.chartstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "chartstyle"
        End Get
    End Property

    '////////////////////////////////////////////////////

    Public Class action_chart_chartstyle
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This action checks isSettingValue, unlike the read-only chart resolvers, so one
            ' action serves both reading and assigning.
            If accessor.isSettingValue Then
                ' The assigned value is taken through AnyVal, not IntegerVal, and passed through
                ' UndoubleQuotes before it is stored as a string.
                Dim styleValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                With accessor.prev.result.Obj
                    .ChartStyle = styleValue
                End With
                ' Returning the unchanged chart result, rather than the new style, keeps the chain
                ' positioned on the chart after an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val = .ChartStyle
                    accessor.result = ObjectType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
End Class
