' Lets scripts read and assign the HasDataLabels flag of an Excel chart series. One action is
' registered at metadata initialization. It accepts a previous result only when its TypeId is the
' series type. Its Execute either assigns the property from the accessor's value or reads it into
' a Boolean result. Either way it marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class HasDataLabelsResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasDataLabels"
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
            Return "excel.hasdatalabels"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasdatalabels"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Registers only the series action, which matches the single id in SubjectTypeIds.
        Dim action_series_hasdatalabels As New action_series_hasdatalabels(0)
        _actions.Add(action_series_hasdatalabels)
    End Sub

    Public Class action_series_hasdatalabels
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' A plain equality test on the type id string; every other subject type returns False.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, _
                                          accessor As ElementAccessor) As Object
            ' isSettingValue picks the write path. After writing, the accessor's result is the
            ' series object from the previous step, not the new flag.
            If accessor.isSettingValue Then
                ' Runs the value's BooleanVal through ScriptUtils.UndoubleQuotes, then assigns the
                ' outcome to HasDataLabels.
                Dim argval = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.HasDataLabels = argval
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' On a read, the property's current value becomes a BooleanType result.
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.HasDataLabels
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
