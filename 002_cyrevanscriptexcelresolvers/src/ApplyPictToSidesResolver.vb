' Lets scripts read or assign the ApplyPictToSides property on Excel chart points and series.
' InitializeMetadata adds one action per subject type. Each action's CanHandle accepts only when
' the previous element's result has that action's type id. Both Execute methods work the same way
' through late binding. Assignment sets the property and yields the subject itself, so the chain
' continues on it, while reading wraps the property value as a boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ApplyPictToSidesResolver
    Inherits AbstractExcelResolver

    Public Class action_point_applypicttosides
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Precondition: accessor.prev and its result are set; the action matches only when
            ' that result is a point.
            If accessor.prev.result.TypeId = ExcelPointType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' When assigning, BooleanVal goes through UndoubleQuotes into a string and is written
            ' by late binding; the result stays the previous point result rather than the new
            ' value.
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.ApplyPictToSides = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' When reading, the late-bound property value becomes a BooleanType result,
                ' consistent with the result type passed to the base constructor.
                Dim obj As Object = accessor.prev.result.Obj
                Dim mr As Object = obj.ApplyPictToSides
                accessor.result = BooleanType.Result(mr)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_series_applypicttosides
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The series action uses the same check with the series type id, so point and series
            ' subjects never share this branch.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.ApplyPictToSides = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim mr As Object = obj.ApplyPictToSides
                accessor.result = BooleanType.Result(mr)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers the point action, then the series action, both with Nothing attributes, into the
    ''' inherited _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actPointApplyPictToSides As New action_point_applypicttosides(Nothing)
        _actions.Add(actPointApplyPictToSides)
        Dim actSeriesApplyPictToSides As New action_series_applypicttosides(Nothing)
        _actions.Add(actSeriesApplyPictToSides)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ApplyPictToSides"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both subject type ids separated by a comma, e.g. P and S give "P,S", one per
            ' registered action.
            Return ExcelPointType.Id & "," & ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.applypicttosides"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "applypicttosides"
        End Get
    End Property

End Class
