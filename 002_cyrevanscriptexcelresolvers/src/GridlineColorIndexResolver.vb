' Exposes a window's GridlineColorIndex to scripts for reading and assignment. One nested action
' is registered in InitializeMetadata, and it accepts only a preceding ExcelWindowType.Id result.
' Its Execute writes when accessor.isSettingValue is set and reads otherwise. Reads are wrapped as
' ExcelXlColorIndexType results. Writes return the window result unchanged, so the chain keeps the
' window as its subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class GridlineColorIndexResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As action_window_gridlinecolorindex = New action_window_gridlinecolorindex(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "gridlinecolorindex"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GridlineColorIndex"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' This result id must match the one given to the action's base constructor.
            Return ExcelXlColorIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.gridlinecolorindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_window_gridlinecolorindex
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ExcelXlColorIndexType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The setter reads accessor.value.AnyVal rather than StrVal or IntegerVal, and
                ' passes it through ScriptUtils.UndoubleQuotes before assigning.
                Dim tv = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim subject = accessor.prev.result.Obj
                subject.GridlineColorIndex = tv
                ' Returning the previous result means an assignment yields the window, not the new
                ' index.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim tv = subject.GridlineColorIndex
                accessor.result = ExcelXlColorIndexType.Result(tv)
                accessor.resolved = True
            End If
            ' Both branches set accessor.result and resolved, so this single return covers reading
            ' and writing.
            Return accessor.result
        End Function

    End Class
End Class
