' Lets scripts read and assign the HasErrorBars flag of an Excel chart series. The exported
' resolver adds one action during metadata initialization. That action's CanHandle checks that the
' previous step produced a series. Its Execute writes the flag when a value is being set and
' otherwise reads it. In both cases it marks the accessor resolved and returns its result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class HasErrorBarsResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasErrorBars"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.haserrorbars"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "haserrorbars"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Registers only the series action, matching the single subject id this resolver declares.
        Dim action_series_haserrorbars As New action_series_haserrorbars(0)
        _actions.Add(action_series_haserrorbars)
    End Sub

    Public Class action_series_haserrorbars
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' Compares the previous result's TypeId with the series type id and returns False for
            ' any mismatch.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, _
                                          accessor As ElementAccessor) As Object
            ' On assignment, the accessor's result is the series itself, not the Boolean that was
            ' written.
            If accessor.isSettingValue Then
                ' The value's BooleanVal is passed through ScriptUtils.UndoubleQuotes and then
                ' written to HasErrorBars.
                Dim argval = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.HasErrorBars = argval
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Reading wraps the series' current HasErrorBars value with BooleanType.Result.
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.HasErrorBars
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
