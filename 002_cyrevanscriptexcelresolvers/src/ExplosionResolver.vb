' Gets or sets the Explosion value of a chart point or a chart series as an integer. Two action
' classes are registered, one per subject type, with the same logic apart from the type id each
' accepts. SubjectTypeIds joins both ids with a comma. In each class, Execute checks
' accessor.isSettingValue: a write converts the incoming integer, assigns it and passes the
' subject on unchanged, while a read wraps the current value with IntegerType. Changes to the get
' or set logic must be made in both classes to keep points and series behaving alike.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.types

''' <summary>
''' Returns or sets the number of percentage that the selected point is pulled from the center or the number representing how much of the selected data series is pulled from the center. Read/write Integer.
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class ExplosionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Neither action declares parameters. The value for a write comes from accessor.value, not
        ' from the param slots.
        Dim point_ExplosionAction As New action_point_explosion(000)
        _actions.Add(point_ExplosionAction)
        Dim series_ExplosionAction As New action_series_explosion(000)
        _actions.Add(series_ExplosionAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Explosion"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The result is the point id and the series id joined as one comma-separated string.
            Return ExcelPointType.Id & "," & ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.explosion"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "explosion"
        End Get
    End Property

    Public Class action_point_explosion
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, IntegerType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Precondition: accessor.prev and its result must be set.
            If accessor.prev.result.TypeId = ExcelPointType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' For example, a script value of 25 gives CStr(25) = "25". That text passes
                ' through ScriptUtils.UndoubleQuotes and is assigned as a string, leaving the
                ' conversion back to a number to the assignment on the subject.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))

                Dim obj = accessor.prev.result.Obj
                obj.Explosion = value
                ' A write returns the point itself rather than the new value, so chained steps
                ' continue on the same point.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                ' A read returns whatever the point reports, wrapped as an IntegerType result.
                Dim result = obj.Explosion
                accessor.result = IntegerType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    Public Class action_series_explosion
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, IntegerType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This mirrors the point check, but it accepts only the series type id.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The conversion is the same as in the point variant: a value of 10 becomes "10"
                ' before the assignment.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))

                Dim obj = accessor.prev.result.Obj
                obj.Explosion = value
                ' As with points, a write hands the series itself to the next step.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.Explosion
                accessor.result = IntegerType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
