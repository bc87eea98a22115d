' Lets a script get or set a worksheet's EnableAutoFilter flag as a Boolean. The resolver class
' carries the name and type ids used to locate it. The nested action runs only when the previous
' step produced a worksheet. Execute then either assigns the flag on that COM object and keeps the
' worksheet as the result, or reads the flag and wraps it as a Boolean.
Imports cyrevan.automation.uia
Imports cyrevan.handler
Imports cyrevan.script.common
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition
Imports UIAOffice

''' <summary>
''' Exported through MEF under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableAutoFilterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' A single action with default attributes handles both reading and writing.
        Dim action_worksheet_enableautofilter As New action_worksheet_enableautofilter(ResolverActionAttributes.default)
        _actions.Add(action_worksheet_enableautofilter)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableAutoFilter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Worksheet subject: this element is reached from a worksheet result in the chain.
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enableautofilter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EnableAutoFilterResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enableautofilter"
        End Get
    End Property

    Public Class action_worksheet_enableautofilter
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyword "worksheet" with a worksheet subject and Boolean result, matching the
            ' resolver metadata.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
                Return True
            End If
            ' Returning Nothing gives False, so only a worksheet result passes; an application
            ' result would be declined.
            Return Nothing
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then

                ' The Boolean input passes through UndoubleQuotes and is stored as a String before
                ' assignment.
                Dim eEnableAutoFilter As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
    
                Dim xo As Object = accessor.prev.result.Obj
                xo.EnableAutoFilter = eEnableAutoFilter
                ' Keeping the worksheet as the result lets a chained step continue on the same
                ' sheet.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xo As Object = accessor.prev.result.Obj
                Dim eEnableAutoFilter As Object = xo.EnableAutoFilter

                ' The flag read from the sheet is wrapped as a Boolean-typed result.
                accessor.result = BooleanType.Result(eEnableAutoFilter)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
