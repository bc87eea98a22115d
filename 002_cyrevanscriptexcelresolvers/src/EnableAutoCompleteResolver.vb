' Exposes the application-level EnableAutoComplete setting to scripts as a Boolean element. A
' lookup finds the resolver by its name and type ids. Its single nested action accepts the step
' when the previous result is the Excel application. Execute then writes the new value or reads
' the current one on that COM object. A write keeps the application as the result; a read returns
' a Boolean-typed value.
Imports cyrevan.automation.uia
Imports cyrevan.handler
Imports cyrevan.script.common
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition
Imports UIAOffice

''' <summary>
''' Registered for discovery through MEF's IElementResolver export.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableAutoCompleteResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Populates the inherited _actions list with the one action this element supports.
        Dim action_application_enableautocomplete As New action_application_enableautocomplete(ResolverActionAttributes.default)
        _actions.Add(action_application_enableautocomplete)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableAutoComplete"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The application type id makes this element available only on an Excel application
            ' subject.
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enableautocomplete"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EnableAutoCompleteResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enableautocomplete"
        End Get
    End Property

    Public Class action_application_enableautocomplete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Pairs the "application" keyword with an application subject and a Boolean result.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            ' The Nothing return converts to False, rejecting, say, a workbook from the previous
            ' step.
            Return Nothing
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then

                ' UndoubleQuotes is applied to the Boolean input, and the result is kept as a
                ' String for the late-bound call.
                Dim eEnableAutoComplete As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
    
                Dim xo As Object = accessor.prev.result.Obj
                ' Late binding defers the member lookup for EnableAutoComplete to run time.
                xo.EnableAutoComplete = eEnableAutoComplete
                ' On assignment the application object, not the value, becomes the step's result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xo As Object = accessor.prev.result.Obj
                Dim eEnableAutoComplete As Object = xo.EnableAutoComplete

                ' Reads come back as whatever COM returns and are wrapped as a Boolean result.
                accessor.result = BooleanType.Result(eEnableAutoComplete)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
