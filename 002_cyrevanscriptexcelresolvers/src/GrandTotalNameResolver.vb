' Exposes a pivot table's GrandTotalName as a string that scripts can read or assign.
' InitializeMetadata registers one nested action, and its CanHandle accepts only after a step that
' produced ExcelPivotTableType.Id. Execute branches on accessor.isSettingValue. When setting, it
' assigns the incoming string to the pivot table and leaves the pivot table as the result.
' Otherwise it reads the name and returns it as a StringType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class GrandTotalNameResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As action_pivottable_grandtotalname = New action_pivottable_grandtotalname(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "grandtotalname"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GrandTotalName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.grandtotalname"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_pivottable_grandtotalname
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Setting path: the incoming value's StrVal is passed through
            ' ScriptUtils.UndoubleQuotes before being written to the pivot table.
            If (accessor.isSettingValue) Then
                Dim tv = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim subject = accessor.prev.result.Obj
                subject.GrandTotalName = tv
                ' The result stays the pivot table rather than the assigned text, so a step after
                ' the assignment still has the pivot table as its subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim tv = subject.GrandTotalName
                ' Getting path: the current name is wrapped as a StringType result, matching
                ' ResultTypeIds.
                accessor.result = StringType.Result(tv)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
