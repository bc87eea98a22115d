' Exposes a workbook's PersonalViewListSettings flag as a Boolean script element.
' InitializeMetadata registers one action that accepts any step whose previous result is an
' ExcelWorkbookType. Execute either reads the flag or writes a new one through late binding,
' according to accessor.isSettingValue. After a write, the result stays the workbook itself, so
' later steps in the chain keep working on the same workbook. Several resolvers here share the
' workbook subject and differ by Name and Id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets the host's composition container discover this resolver as an
''' IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PersonalViewListSettingsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_workbook_personalviewlistsettings As New action_workbook_personalviewlistsettings(ResolverActionAttributes.None)
        _actions.Add(action_workbook_personalviewlistsettings)
    End Sub

    Public Class action_workbook_personalviewlistsettings
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Boolean

            ' Only the preceding result's TypeId is tested; scope and context are ignored.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The Boolean is turned into text by CStr, giving "True" or "False", and passed
                ' through UndoubleQuotes before the late-bound assignment.
                Dim scriptUndoubleQuotes As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim item As Object = accessor.prev.result.Obj
                item.PersonalViewListSettings = scriptUndoubleQuotes
                ' The previous result is returned rather than the assigned value, so the chain
                ' continues on the workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim item1 As Object = accessor.prev.result.Obj
                Dim personalViewListSettings As Object = item1.PersonalViewListSettings
                ' A read hands the raw late-bound value to BooleanType.Result, which builds the
                ' script result.
                accessor.result = BooleanType.Result(personalViewListSettings)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PersonalViewListSettings"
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
    ''' The Shared Id "excel.personalviewlistsettings" is also what TypeId returns.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.personalviewlistsettings"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "personalviewlistsettings"
        End Get
    End Property
End Class
