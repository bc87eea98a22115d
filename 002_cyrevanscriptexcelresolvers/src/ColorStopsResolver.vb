' Resolves ColorStops after a step that produced either a linear or a rectangular gradient, and is
' exported via MEF as an IElementResolver. Two nested actions are registered, one per gradient
' type. Each action's CanHandle accepts only its own subject type id, so for a given previous
' result at most one of them matches. Both Execute methods do the same work: read ColorStops off
' the previous object, wrap it as a color-stops result and mark the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ColorStopsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        ' Passing Nothing leaves both actions without attributes; the linear action is added
        ' before the rectangular one.
        Dim action_lineargradient_colorstops As New action_lineargradient_colorstops(Nothing)
        _actions.Add(action_lineargradient_colorstops)
        Dim action_rectangulargradient_colorstops As New action_rectangulargradient_colorstops(Nothing)
        _actions.Add(action_rectangulargradient_colorstops)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ColorStops"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of the two subject type ids, matching the two registered actions.
            Return ExcelLinearGradientType.Id & "," & ExcelRectangularGradientType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelColorStopsType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.colorstops"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "colorstops"
        End Get
    End Property
    Public Class action_lineargradient_colorstops
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("lineargradient", attributes, ExcelLinearGradientType.Id, ExcelColorStopsType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' A rectangular gradient result fails this test and is left to the other action.
            If accessor.prev.result.TypeId = ExcelLinearGradientType.Id Then Return True
            Return False

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim prev_obj = accessor.prev.result.Obj
            Dim obj = prev_obj.ColorStops
            ' The wrapped result is both stored on the accessor and returned, and resolved = True
            ' marks the step as done.
            accessor.result = ExcelColorStopsType.Result(obj)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    Public Class action_rectangulargradient_colorstops
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("rectangulargradient", attributes, ExcelRectangularGradientType.Id, ExcelColorStopsType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Mirrors the linear action's test, using the rectangular gradient type id.
            If accessor.prev.result.TypeId = ExcelRectangularGradientType.Id Then Return True
            Return False

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Same read as the linear action; only the accepted subject type differs.
            Dim prev_obj = accessor.prev.result.Obj
            Dim obj = prev_obj.ColorStops
            accessor.result = ExcelColorStopsType.Result(obj)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
