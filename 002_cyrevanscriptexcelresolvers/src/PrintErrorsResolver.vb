' Reads or writes the PrintErrors setting of an Excel page-setup object from script, through one
' action on a MEF-exported resolver. CanHandle admits a step whose previous result has the
' page-setup type id. Execute either assigns the script value to PrintErrors, or reads the setting
' back and wraps it with the print-errors result type.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Export lets a MEF container discover the class under the IElementResolver contract.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class PrintErrorsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pagesetup_printerrors(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PrintErrors"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPrintErrorsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.printerrors"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String

        Get
            Return "printerrors"
        End Get
    End Property

    Public Class action_pagesetup_printerrors
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The print-errors result id matches ResultTypeIds and must be changed along with it.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelXlPrintErrorsType.Id)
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
                ' The value comes through AnyVal, goes through UndoubleQuotes and is held as a
                ' String before assignment.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim pagesetup = accessor.prev.result.Obj
                pagesetup.PrintErrors = val
                ' A write leaves the previous page-setup result in place as this step's result, so
                ' later steps act on the same page setup.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim pagesetup = accessor.prev.result.Obj
                Dim result As Object = pagesetup.PrintErrors

                ' A read wraps the raw property value with the print-errors result type.
                accessor.result = ExcelXlPrintErrorsType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
