' Exposes the Time property of an Excel auto-recover object to scripts as an integer that can be
' read or set. The class is exported through MEF as an IElementResolver with one nested action.
' That action applies only when the preceding result carries the auto-recover type id. Its Execute
' picks the write or read path from accessor.isSettingValue and records the result on the
' accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class TimeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_autorecover_time As New action_autorecover_time(ResolverActionAttributes.None)
        _actions.Add(action_autorecover_time)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Time"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Unlike the axis resolvers, the subject here is the auto-recover type, and the
            ' action's CanHandle checks for that same id.
            Return ExcelAutoRecoverType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.time"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "time"
        End Get
    End Property

    Public Class action_autorecover_time
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids passed to the base match SubjectTypeIds and ResultTypeIds,
            ' the auto-recover type to an integer.
            MyBase.New("autorecover", attributes, ExcelAutoRecoverType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAutoRecoverType.Id Then
                Return True
            End If

            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script's integer is passed through ScriptUtils.UndoubleQuotes before being
                ' assigned to Time.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim autorecover = accessor.prev.result.Obj
                autorecover.Time = value
                ' On assignment the auto-recover object itself becomes the result, so later steps
                ' still address it rather than the number.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim autorecover = accessor.prev.result.Obj
                Dim time = autorecover.Time

                ' Reading wraps the current Time value with IntegerType.Result.
                accessor.result = IntegerType.Result(time)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
