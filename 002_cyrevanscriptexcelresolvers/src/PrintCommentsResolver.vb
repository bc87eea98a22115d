' Reads or writes the PrintComments setting of an Excel page-setup object from script, through one
' action on a MEF-exported resolver. CanHandle admits a step whose previous result has the
' page-setup type id. Execute either assigns the script value to PrintComments, or reads the
' current setting and wraps it with the print-location result type.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Export lets a MEF container discover this resolver under the IElementResolver contract.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class PrintCommentsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pagesetup_printcomments(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PrintComments"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPrintLocationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.printcomments"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String

        Get
            Return "printcomments"
        End Get
    End Property

    Public Class action_pagesetup_printcomments
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type here is the print-location type, matching ResultTypeIds; the two
            ' must change together.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelXlPrintLocationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Acceptance depends only on the previous result's type id.
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is read through AnyVal, not StrVal, then passed through UndoubleQuotes
                ' and held as a String before assignment.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim pagesetup = accessor.prev.result.Obj
                pagesetup.PrintComments = val
                ' A write leaves the previous page-setup result as this step's result, so later
                ' steps keep operating on the page setup.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim pagesetup = accessor.prev.result.Obj
                Dim result As Object = pagesetup.PrintComments

                ' A read wraps the raw property value with the print-location result type.
                accessor.result = ExcelXlPrintLocationType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
