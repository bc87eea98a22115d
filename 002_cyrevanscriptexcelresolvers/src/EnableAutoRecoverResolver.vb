' Exposes a workbook's EnableAutoRecover flag to scripts as a Boolean. The resolver class provides
' lookup metadata, and its one nested action does the work. That action is accepted only when the
' preceding result is a workbook. It then branches on isSettingValue. Setting writes through late
' binding and keeps the workbook as the result; reading wraps the current flag as a Boolean.
Imports cyrevan.automation.uia
Imports cyrevan.handler
Imports cyrevan.script.common
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition
Imports UIAOffice

''' <summary>
''' MEF export makes this resolver discoverable as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableAutoRecoverResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Adds the sole action for this element to the inherited _actions list.
        Dim action_workbook_enableautorecover As New action_workbook_enableautorecover(ResolverActionAttributes.default)
        _actions.Add(action_workbook_enableautorecover)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableAutoRecover"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Workbook subject, so the element applies to a workbook produced by the previous
            ' step.
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enableautorecover"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EnableAutoRecoverResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enableautorecover"
        End Get
    End Property

    Public Class action_workbook_enableautorecover
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Uses the "workbook" keyword, a workbook subject and a Boolean result.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            End If
            ' Nothing converts to False, so a non-workbook result, such as a worksheet, is not
            ' handled here.
            Return Nothing
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then

                ' UndoubleQuotes is applied to the Boolean value and the outcome kept as a String
                ' for the late-bound setter.
                Dim eEnableAutoRecover As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
    
                Dim xo As Object = accessor.prev.result.Obj
                ' The property is located on the COM object at run time because xo is typed
                ' Object.
                xo.EnableAutoRecover = eEnableAutoRecover
                ' The workbook remains the current result after a set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xo As Object = accessor.prev.result.Obj
                Dim eEnableAutoRecover As Object = xo.EnableAutoRecover

                ' The read value is wrapped so later steps treat it as a Boolean.
                accessor.result = BooleanType.Result(eEnableAutoRecover)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
