' Reads or writes a workbook's PersonalViewPrintSettings flag as a Boolean script element. There
' is one action, and it applies when the preceding step produced an ExcelWorkbookType. Its Execute
' branches on accessor.isSettingValue. A write stores the converted value on the workbook object
' by late binding and keeps the workbook as the result, and a read wraps the current flag in
' BooleanType. Only the Name, Id, image key and member touched set it apart from the list-settings
' resolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported with MEF as IElementResolver so it is found at composition time.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PersonalViewPrintSettingsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_workbook_personalviewprintsettings As New action_workbook_personalviewprintsettings(ResolverActionAttributes.None)
        _actions.Add(action_workbook_personalviewprintsettings)
    End Sub

    Public Class action_workbook_personalviewprintsettings
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Boolean

            ' Any workbook result is accepted, since the decision looks only at the TypeId of the
            ' previous step.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' CStr makes the script's Boolean into "True" or "False", and UndoubleQuotes runs
                ' on that text before it is assigned through late binding.
                Dim scriptUndoubleQuotes As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim item As Object = accessor.prev.result.Obj
                item.PersonalViewPrintSettings = scriptUndoubleQuotes
                ' Returning the previous result keeps the workbook as the subject for any step
                ' that follows.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim item1 As Object = accessor.prev.result.Obj
                Dim personalViewPrintSettings As Object = item1.PersonalViewPrintSettings
                ' The current flag is read late-bound and handed unchanged to BooleanType.Result.
                accessor.result = BooleanType.Result(personalViewPrintSettings)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PersonalViewPrintSettings"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so "excel.personalviewprintsettings" is available without an instance; TypeId
    ''' returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.personalviewprintsettings"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "personalviewprintsettings"
        End Get
    End Property
End Class
