' Exposes a ColorScaleCriteria step for script expressions whose previous step produced a color
' scale. The class is exported through MEF as an IElementResolver, so a composition container can
' discover it. InitializeMetadata registers one nested action. That action's CanHandle checks the
' previous result's type id, and its Execute reads ColorScaleCriteria from the previous object and
' wraps it as a color-scale-criteria result. The resolver's SubjectTypeIds and ResultTypeIds name
' the same two type ids that the action passes to its base constructor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ColorScaleCriteriaResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        ' The action is built with Nothing for its attributes, so it carries no extra attributes.
        Dim action_colorscale_colorscalecriteria As New action_colorscale_colorscalecriteria(Nothing)
        _actions.Add(action_colorscale_colorscalecriteria)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ColorScaleCriteria"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelColorScaleType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelColorScaleCriteriaType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.colorscalecriteria"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "colorscalecriteria"
        End Get
    End Property
    Public Class action_colorscale_colorscalecriteria
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, ExcelColorScaleCriteriaType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only a previous result tagged with the color-scale type id is accepted; any other
            ' type makes this action decline.
            If accessor.prev.result.TypeId = ExcelColorScaleType.Id Then Return True
            Return False

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim prev_obj = accessor.prev.result.Obj
            Dim obj = prev_obj.ColorScaleCriteria
            accessor.result = ExcelColorScaleCriteriaType.Result(obj)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
