' Reads or assigns PaperSize on a page-setup result. The single action accepts only a previous
' result typed ExcelPageSetupType. Execute branches on accessor.isSettingValue. On assignment, the
' script value has its double quotes removed and is written to the page setup, and the page setup
' stays the current result. On reading, the current paper size is wrapped with
' ExcelXlPaperSizeType.Result. In both cases the accessor is marked resolved. The class is
' exported through MEF as an IElementResolver.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PaperSizeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pagesetup_papersize = New action_pagesetup_papersize(ResolverActionAttributes.None)
        ' Registers one action that handles both reading and assigning; it is not split into two
        ' actions.
        _actions.Add(action_pagesetup_papersize)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PaperSize"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.papersize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "papersize"
        End Get
    End Property

    '====================== action_pagesetup_papersize ==========================

    Class action_pagesetup_papersize
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The result id is the paper-size type, which describes the read path; the assignment
            ' path returns the page setup instead.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelXlPaperSizeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only page-setup results are accepted, for reads and assignments alike.
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The assigned value arrives through accessor.value.AnyVal and is passed through
            ' UndoubleQuotes, so a quoted script literal is stored without its surrounding quotes.
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim sub_ = accessor.prev.result.Obj
                sub_.PaperSize = val
                ' After an assignment the result stays the previous page-setup result, not the new
                ' paper size, so the chain still points at the page setup.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sub_ = accessor.prev.result.Obj
                Dim ret = sub_.PaperSize
                ' On a read, the current paper size is wrapped in ExcelXlPaperSizeType and becomes
                ' the result for the next step.
                accessor.result = ExcelXlPaperSizeType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
