' Gives scripts read and write access to the ApplyPictToFront property of Excel chart points and
' series. Two actions are registered, one for each subject type, and each one's CanHandle chooses
' it by the TypeId of the previous element's result. The two Execute bodies are identical and use
' late binding. Setting writes the property and returns the unchanged subject for further
' chaining, and getting returns the current value as a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ApplyPictToFrontResolver
    Inherits AbstractExcelResolver

    Public Class action_point_applypicttofront
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Reads accessor.prev.result, so a previous element must exist; only point values make
            ' this return True.
            If accessor.prev.result.TypeId = ExcelPointType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' An assignment takes the value's BooleanVal, runs it through UndoubleQuotes into a
            ' string and writes it to the COM object by late binding; handing back prev.result
            ' keeps the point as the current value.
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.ApplyPictToFront = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' A read fetches the property by late binding and wraps it with
                ' BooleanType.Result, the type also listed in ResultTypeIds.
                Dim obj As Object = accessor.prev.result.Obj
                Dim mr As Object = obj.ApplyPictToFront
                accessor.result = BooleanType.Result(mr)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_series_applypicttofront
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Mirrors the point test with the series type id, so each subject type is routed to
            ' its own action.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.ApplyPictToFront = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim mr As Object = obj.ApplyPictToFront
                accessor.result = BooleanType.Result(mr)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Both actions get Nothing attributes and are added to the inherited _actions list in the
    ''' order point, series.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actPointApplyPictToFront As New action_point_applypicttofront(Nothing)
        _actions.Add(actPointApplyPictToFront)
        Dim actSeriesApplyPictToFront As New action_series_applypicttofront(Nothing)
        _actions.Add(actSeriesApplyPictToFront)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ApplyPictToFront"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of both handled subject types, e.g. ids P and S yield "P,S",
            ' matching the two registered actions.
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
            Return "excel.applypicttofront"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "applypicttofront"
        End Get
    End Property

End Class
