' Gets or sets the HeaderMargin of a page-setup object as a double for the script engine, and is
' exported via MEF as an IElementResolver. The single nested action is chosen when the previous
' chain result has the page-setup type id. On assignment it writes the script value and returns
' the page setup; otherwise it reads the margin and wraps it as a double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class HeaderMarginResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Only action registered; its attributes are Nothing.
        Dim a1 As New action_pagesetup_headermargin(Nothing)
        _actions.Add(a1)


    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "HeaderMargin"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.headermargin"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "headermargin"
        End Get
    End Property
#Region "actions"

    Public Class action_pagesetup_headermargin
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Rejects any preceding result whose type id is not the page-setup type.
            If Not accessor.Prev.Result.TypeId = ExcelPageSetupType.Id Then Return False
            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The double is taken directly, without the UndoubleQuotes step that the boolean
                ' and integer setters in these resolvers apply.
                Dim value = accessor.value.DoubleVal
                Dim pagesetup As Object = accessor.Prev.Result.Obj
                pagesetup.HeaderMargin = value
                ' Returns the page setup rather than the margin, so further members in the chain
                ' apply to the same object.
                accessor.result = accessor.Prev.Result
                accessor.resolved = True
            Else
                Dim pagesetup As Object = accessor.Prev.Result.Obj
                Dim value = pagesetup.HeaderMargin
                ' The late-bound read's value goes to DoubleType.Result, which gives it the double
                ' type id.
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class
#End Region

End Class
