' Exposes a window's GridlineColor to scripts as an integer that can be read or assigned.
' InitializeMetadata registers one nested action, which is accepted only when the preceding
' result's TypeId is ExcelWindowType.Id. Execute branches on accessor.isSettingValue. A write
' assigns the incoming value to the window and keeps the window as the result. A read wraps the
' current colour with IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exported via MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class GridlineColorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As action_window_gridlinecolor = New action_window_gridlinecolor(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "gridlinecolor"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GridlineColor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.gridlinecolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_window_gridlinecolor
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The incoming value is taken as accessor.value.IntegerVal and still passed
                ' through ScriptUtils.UndoubleQuotes before assignment; the GridlineColorIndex
                ' setter uses AnyVal here instead.
                Dim tv = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim subject = accessor.prev.result.Obj
                subject.GridlineColor = tv
                ' Keeps the window as the result, so an assignment does not switch the chain over
                ' to an integer.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim tv = subject.GridlineColor
                ' Read path: the result is tagged IntegerType.Id, matching ResultTypeIds.
                accessor.result = IntegerType.Result(tv)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
