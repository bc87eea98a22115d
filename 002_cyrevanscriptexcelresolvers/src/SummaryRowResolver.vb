' Exposes an outline's SummaryRow property to scripts through a resolver that MEF discovers via
' its IElementResolver export. Its one registered action requires the previous chain result to
' carry the Excel outline type id. An assignment unquotes the incoming value and sets SummaryRow
' on the underlying object by late binding. A read returns that property's value wrapped as a
' summary-row result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SummaryRowResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' The action gets Nothing attributes and is the sole member of _actions for this resolver.
        Dim [outline_summaryrow] As New action_outline_summaryrow(Nothing)
        _actions.Add([outline_summaryrow])
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SummaryRow"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelOutlineType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlSummaryRowType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.summaryrow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return SummaryRowResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "summaryrow"
        End Get
    End Property

    Public Class action_outline_summaryrow
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("outline", attributes, ExcelOutlineType.Id, ExcelXlSummaryRowType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id recorded on the previous result is checked; the object it wraps is
            ' not inspected.
            If accessor.prev.result.TypeId = ExcelOutlineType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is forced to String and passed through ScriptUtils.UndoubleQuotes, so
                ' the property receives text rather than the original script value.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim view As Object = accessor.prev.result.Obj
                ' The set is resolved at run time against whatever object the outline result
                ' holds.
                view.SummaryRow = val
                ' Returning the previous outline result, not the new value, lets a following
                ' element keep working on that outline.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim view As Object = accessor.prev.result.Obj
                Dim ori As Object = view.SummaryRow
                ' ExcelXlSummaryRowType.Result receives the untyped property value, and its return
                ' value becomes the accessor's result.
                accessor.result = ExcelXlSummaryRowType.Result(ori)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
