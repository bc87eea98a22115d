' Exposes the ApplyPictToEnd property of Excel chart points and series to scripts, for both
' reading and assignment. InitializeMetadata registers two actions, one per subject type. Each
' action's CanHandle picks it by the type id of the value produced by the previous element of the
' access chain. Both actions reach the underlying object by late binding and share one body. An
' assignment writes the property and passes the subject through, while a read wraps the property
' value as a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ApplyPictToEndResolver
    Inherits AbstractExcelResolver

    Public Class action_point_applypicttoend
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Requires accessor.prev and its result to be set; the test matches only values whose
            ' TypeId is the point type id.
            If accessor.prev.result.TypeId = ExcelPointType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment the incoming BooleanVal is passed through UndoubleQuotes into a string
            ' and written by a late-bound call; the result is the previous result again, so a
            ' chained access keeps working on the same point.
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.ApplyPictToEnd = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' On a read the raw property value is wrapped with BooleanType.Result, matching
                ' the result type id given to the base constructor.
                Dim obj As Object = accessor.prev.result.Obj
                Dim mr As Object = obj.ApplyPictToEnd
                accessor.result = BooleanType.Result(mr)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_series_applypicttoend
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Same test as the point action but against the series type id, so a series subject
            ' reaches the action built for it.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.ApplyPictToEnd = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim mr As Object = obj.ApplyPictToEnd
                accessor.result = BooleanType.Result(mr)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Each action is built with Nothing attributes and appended to the inherited _actions list,
    ''' point first, then series.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actPointApplyPictToEnd As New action_point_applypicttoend(Nothing)
        _actions.Add(actPointApplyPictToEnd)
        Dim actSeriesApplyPictToEnd As New action_series_applypicttoend(Nothing)
        _actions.Add(actSeriesApplyPictToEnd)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ApplyPictToEnd"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject list is the two type ids joined by a comma, e.g. ids P and S give "P,S".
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
            Return "excel.applypicttoend"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "applypicttoend"
        End Get
    End Property

End Class
