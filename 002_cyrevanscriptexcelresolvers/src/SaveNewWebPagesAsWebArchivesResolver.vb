Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SaveNewWebPagesAsWebArchivesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim actDefaultWebOptions = New action_defaultweboptions_savenewwebpagesaswebarchives(0)
        _actions.Add(actDefaultWebOptions)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SaveNewWebPagesAsWebArchives"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelDefaultWebOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.savenewwebpagesaswebarchives"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "savenewwebpagesaswebarchives"
        End Get
    End Property

    Public Class action_defaultweboptions_savenewwebpagesaswebarchives
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This is an exact match on the default web options type id, so workbooks and other
            ' subjects are rejected.
            If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The set branch runs only when the script is assigning; otherwise the option is read.
            ' Both branches set resolved to True.
            If accessor.isSettingValue Then
                Dim result = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.SaveNewWebPagesAsWebArchives = result
                ' After a write, the options object rather than the new boolean is handed on as
                ' this element's result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.SaveNewWebPagesAsWebArchives
                ' The read value is wrapped with BooleanType.Result so later elements receive a
                ' typed boolean.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
