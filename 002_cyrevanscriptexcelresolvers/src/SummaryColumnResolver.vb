' Exposes an outline's SummaryColumn property to scripts through a resolver that MEF finds by its
' IElementResolver export. InitializeMetadata registers a single action, and that action accepts
' only a previous result typed as an Excel outline. When a value is assigned, it unquotes the
' script value and writes it into the underlying object's SummaryColumn through late binding. When
' the property is read, it wraps that value as a summary-column result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SummaryColumnResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with Nothing attributes and is the only entry in _actions, so it
        ' alone decides whether this resolver applies.
        Dim [column_summarycolumn] As New action_outline_summarycolumn(Nothing)
        _actions.Add([column_summarycolumn])
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SummaryColumn"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelOutlineType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlSummaryColumnType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.summarycolumn"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return SummaryColumnResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "summarycolumn"
        End Get
    End Property

    Public Class action_outline_summarycolumn
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("outline", attributes, ExcelOutlineType.Id, ExcelXlSummaryColumnType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends on the type id of the previous link in the chain, not on the
            ' wrapped object itself.
            If accessor.prev.result.TypeId = ExcelOutlineType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value is converted to text and passed through
                ' ScriptUtils.UndoubleQuotes before it is written.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim view As Object = accessor.prev.result.Obj
                ' This is a late-bound property set on Object, so a missing member or an
                ' incompatible value fails only at run time.
                view.SummaryColumn = val
                ' The result stays the outline rather than the assigned value, so later links in
                ' the chain still act on the same outline.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim view As Object = accessor.prev.result.Obj
                Dim ori As Object = view.SummaryColumn
                ' The raw property value goes to ExcelXlSummaryColumnType.Result, and whatever
                ' that returns becomes the accessor's result.
                accessor.result = ExcelXlSummaryColumnType.Result(ori)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
