' Gets or sets the Smooth flag of a chart legend key or series from script, with one nested action
' per subject type registered by InitializeMetadata. CanHandle picks an action by the TypeId of
' the previous step's result. Execute branches on accessor.isSettingValue. A read wraps o.Smooth
' as a BooleanType result. A write stores the value and keeps the previous result as this step's
' result, so the subject object, not the new flag, flows on to later steps. The class is exported
' through MEF as an IElementResolver.
Option Explicit Off

Imports System.ComponentModel.Composition


Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SmoothResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_legendkey_smooth(ResolverActionAttributes.None)
        Me._actions.Add(action0)
        Dim action1 = New action_series_smooth(ResolverActionAttributes.None)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Smooth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Legend key comes first, then series, matching the order in which InitializeMetadata
            ' adds the actions.
            Return ExcelLegendKeyType.Id & "," & ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

'Start Property Resolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.smooth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "smooth"
        End Get
    End Property
'End Property Resolver

    'Start Sub Resolver
    Public Class action_legendkey_smooth
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is an exact string match on the predecessor's type id; a series predecessor is
            ' handled by action_series_smooth instead.
            If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Boolean is turned into text before it is assigned: CStr(True) gives "True",
                ' which then passes through ScriptUtils.UndoubleQuotes. As a result, o.Smooth
                ' receives a String and depends on run-time conversion back to a Boolean.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim o = accessor.prev.result.Obj
                o.Smooth = value
                ' After a write, the step yields the legend key itself rather than the value
                ' written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                ' On the read path, the current flag is wrapped as a BooleanType result.
                Dim value = o.Smooth
                accessor.result = cyrevan.script.common.BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

    'Start Sub Resolver
    Public Class action_series_smooth
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The write path matches the legend key action, with the value taken from
                ' BooleanVal and converted through CStr.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim o = accessor.prev.result.Obj
                o.Smooth = value
                ' A write returns the series, so later steps keep operating on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim value = o.Smooth
                accessor.result = cyrevan.script.common.BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

End Class
