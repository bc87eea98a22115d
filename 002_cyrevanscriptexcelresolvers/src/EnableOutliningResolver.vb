' Gives scripts read and write access to a worksheet's EnableOutlining flag through a boolean
' element. The resolver provides fixed metadata and registers one nested action in
' InitializeMetadata. That action takes a step only when the prior result is a worksheet. It then
' either assigns the flag from the script value or returns its current value as a boolean result.
Imports Microsoft.Office.Interop
Imports UIAOffice
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export under IElementResolver lets composition load this resolver alongside the others.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EnableOutliningResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the worksheet action; its attributes are Nothing.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_worksheet_enableoutlining(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableOutlining"
        End Get
    End Property

    ''' <summary>
    ''' Only worksheets are accepted as the subject, matching the test in CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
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
            Return "excel.enableoutlining"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enableoutlining"
        End Get
    End Property

    Public Class action_worksheet_enableoutlining
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' "worksheet" is the subject key, with worksheet input and boolean output ids passed
            ' to the base.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Rejects any step whose preceding result is not typed exactly as a worksheet.
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The supplied boolean is run through ScriptUtils.UndoubleQuotes before being set
                ' on the worksheet.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .EnableOutlining = v
                End With
                ' Keeping the worksheet as the result after a set allows further steps on the same
                ' sheet.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim v = .EnableOutlining
                    ' On a read, the flag becomes a boolean result through BooleanType.Result.
                    accessor.result = BooleanType.Result(v)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function

    End Class
End Class
