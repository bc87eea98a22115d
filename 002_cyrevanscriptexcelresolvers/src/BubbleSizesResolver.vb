' Reads and writes the BubbleSizes property of an Excel chart series from scripts. One action is
' registered, and it is selected when the previous element's type id is the series id. A read
' wraps the late-bound value as a generic object result. A write takes the value in any form,
' strips surrounding double quotes, and assigns it, after which the series remains the chain's
' current element.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class BubbleSizesResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Only one subject type is registered, so SubjectTypeIds holds a single id with no comma.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_series_bubblesizes As New action_series_bubblesizes(Nothing)
        _actions.Add(_action_series_bubblesizes)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BubbleSizes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSeriesType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is a generic object because the property value is passed through
            ' without conversion.
            Return ObjectType.Id()
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.bubblesizes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "bubblesizes"
        End Get
    End Property


    ''' <summary>
    ''' Handles BubbleSizes when the previous element is a series.
    ''' </summary>
    Public Class action_series_bubblesizes
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id(), ObjectType.Id())
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId() = ExcelSeriesType.Id()) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal accepts the assigned value in whatever form it arrived, and
                ' ScriptUtils.UndoubleQuotes then strips the quotes so a quoted script literal
                ' arrives as plain text.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim v1 As Object = accessor.prev.result.Obj()
                v1.BubbleSizes = val
                ' Returning the previous result after a write lets further accessors continue on
                ' the same series.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v1 As Object = accessor.prev.result.Obj()
                ' Read path: the late-bound property value is wrapped as-is.
                Dim v2 As Object = v1.BubbleSizes()
                accessor.result = ObjectType.Result(v2)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
