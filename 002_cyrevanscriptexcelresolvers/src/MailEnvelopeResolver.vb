' Resolves MailEnvelope on either an Excel chart or an Excel worksheet and returns it wrapped as
' an OfficeMsoEnvelopeType result. InitializeMetadata registers two actions with identical Execute
' bodies. They differ only in the subject type id that their CanHandle accepts. The property is
' read by late binding on the previous result's object, and there is no assignment path. MEF
' discovers the class through its IElementResolver export.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class MailEnvelopeResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' The chart action is added first, then the worksheet action. Each one's CanHandle
        ' compares against its own subject type id only.
        Dim a_chart_mailenvelope = New action_chart_mailenvelope(0)
        _actions.Add(a_chart_mailenvelope)
        Dim a_worksheet_mailenvelope = New action_worksheet_mailenvelope(0)
        _actions.Add(a_worksheet_mailenvelope)

    End Sub


    Public Class action_chart_mailenvelope
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, OfficeMsoEnvelopeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelChartType results; worksheet results are left to the other
            ' action.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            ' Late-bound read of MailEnvelope. Whatever the property returns, Nothing included, is
            ' handed unchanged to OfficeMsoEnvelopeType.Result.
            Dim obj As Object = prev.MailEnvelope
            accessor.result = OfficeMsoEnvelopeType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheet_mailenvelope
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, OfficeMsoEnvelopeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelWorksheetType results; chart results are left to the chart
            ' action.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim obj As Object = prev.MailEnvelope
            accessor.result = OfficeMsoEnvelopeType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MailEnvelope"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of both subject type ids, chart first and then worksheet,
            ' mirroring the two registered actions.
            Return ExcelChartType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoEnvelopeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.mailenvelope"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mailenvelope"
        End Get
    End Property

End Class
