' Adds a script step that calls SetElement on a chart object with one parsed argument and gives
' back an empty result. The class is exported through MEF as an IElementResolver.
' InitializeMetadata puts its only action into _actions. That action's CanHandle accepts a
' previous result only when it is chart-typed, and its Execute makes the call.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class SetElementResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_chart_setelement = New action_chart_setelement(ResolverActionAttributes.None)
        ' Declares the action's single argument, typed by the Office chart-element type id.
        ' Execute reads it back from accessor.param1.
        action_chart_setelement.Add(New ElementResolverParameter("Element", office.OfficeMsoChartElementTypeType.Id, False))
        _actions.Add(action_chart_setelement)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SetElement"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Class action_chart_setelement
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding accessor's result is compared, so accessor.prev
            ' and its result must already be set when this runs.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' obj is declared As Object, so the SetElement call below is late-bound. A wrapped
            ' object without that member fails at run time, not at compile time.
            Dim obj As Object = accessor.prev.result.Obj
            Dim Element = ScriptUtils.ParseAccessorParam(accessor.param1)

            obj.SetElement(Element)
            ' The empty result matches the EmptyType.Id given to the base constructor and returned
            ' by ResultTypeIds.
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.setelement"
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setelement"
        End Get
    End Property

End Class
