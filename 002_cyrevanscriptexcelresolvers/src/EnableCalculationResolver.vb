' Gives scripts read and write access to a worksheet's EnableCalculation flag, typed as a Boolean.
' The resolver class holds the name and type ids. Its nested action checks that the prior step
' produced a worksheet. Execute then either pushes a new value into the sheet's COM object or
' reads the current value back. In both cases it records the outcome on the accessor and marks it
' resolved.
Imports cyrevan.automation.uia
Imports cyrevan.handler
Imports cyrevan.script.common
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition
Imports UIAOffice

''' <summary>
''' Published via MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableCalculationResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One default-attribute action is all this resolver provides.
        Dim action_worksheet_enablecalculation As New action_worksheet_enablecalculation(ResolverActionAttributes.default)
        _actions.Add(action_worksheet_enablecalculation)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableCalculation"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A worksheet is the only subject this element is declared for.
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
            Return "excel.enablecalculation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EnableCalculationResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enablecalculation"
        End Get
    End Property

    Public Class action_worksheet_enablecalculation
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyword "worksheet", with a worksheet subject mapped to a Boolean result.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
                Return True
            End If
            ' A Nothing return means False here, so only a worksheet result enables this action.
            Return Nothing
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then

                ' The Boolean passes through UndoubleQuotes into a String; the late-bound
                ' assignment below takes it as is.
                Dim eEnableCalculation As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
    
                Dim xo As Object = accessor.prev.result.Obj
                xo.EnableCalculation = eEnableCalculation
                ' The sheet object, not the assigned value, is handed on as the result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xo As Object = accessor.prev.result.Obj
                Dim eEnableCalculation As Object = xo.EnableCalculation

                ' Reading wraps the current flag as a Boolean result.
                accessor.result = BooleanType.Result(eEnableCalculation)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
