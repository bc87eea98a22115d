' Lets scripts read or assign the DisplayBlanksAs setting of an Excel chart. CanHandle admits only
' accessors whose previous result carries the chart type id. Execute writes the assigned value or
' reads the current one. Reads are wrapped in the XlDisplayBlanksAs type rather than a primitive
' type, so the result keeps that enum-style type id.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class DisplayBlanksAsResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_chart_displayblanksas As New action_chart_displayblanksas(0)
        _actions.Add(action_chart_displayblanksas)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayBlanksAs"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlDisplayBlanksAsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.displayblanksas"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayblanksas"
        End Get
    End Property

    Public Class action_chart_displayblanksas
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The declared result type is ExcelXlDisplayBlanksAsType.Id, which matches
            ' ResultTypeIds and the wrapper used in Execute.
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelXlDisplayBlanksAsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' An assignment leaves the chart as the result for chaining. A read leaves the wrapped
            ' DisplayBlanksAs value.
            If accessor.isSettingValue Then
                ' Unlike the Boolean resolvers, this one takes the value from AnyVal. It is passed
                ' through UndoubleQuotes as a String, and its conversion to the property's type
                ' happens in the late-bound assignment.
                Dim valueSet As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.DisplayBlanksAs = valueSet
                ' Reusing the previous result preserves the chart type id for the next element.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim accessResult = obj.DisplayBlanksAs
                ' ExcelXlDisplayBlanksAsType.Result tags the raw value with this resolver's result
                ' type id.
                accessor.result = ExcelXlDisplayBlanksAsType.Result(accessResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
