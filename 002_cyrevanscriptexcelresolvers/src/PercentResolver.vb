' Exposes the Percent setting of an Excel Top10 object to scripts as a Boolean element.
' InitializeMetadata registers one action. That action's CanHandle accepts a chain step only when
' the previous result is an ExcelTop10Type, and its Execute reads or writes Percent on that
' result's object through late binding. The properties at the end tell the host the subject type,
' result type, identifier and image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export as IElementResolver lets a composition container find this class without a direct
''' reference to it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PercentResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ResolverActionAttributes.None gives the action no extra attributes, and the single
        ' instance goes into the inherited _actions list.
        Dim action_top10_percent As New action_top10_percent(ResolverActionAttributes.None)
        _actions.Add(action_top10_percent)
    End Sub

    Public Class action_top10_percent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Boolean

            ' Only the previous step's TypeId decides; the resolver, scope and context arguments
            ' are not consulted.
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' CStr turns a Boolean True into the text "True" before UndoubleQuotes runs, so
                ' the late-bound Percent setter receives a string, not a Boolean.
                Dim scriptUndoubleQuotes As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim item As Object = accessor.prev.result.Obj
                item.Percent = scriptUndoubleQuotes
                ' A write hands back the previous result rather than the written value, so a
                ' chained step still sees the same Top10 object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim item1 As Object = accessor.prev.result.Obj
                Dim percent As Object = item1.Percent
                ' On a read, the raw late-bound value goes to BooleanType.Result with no
                ' conversion here.
                accessor.result = BooleanType.Result(percent)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Percent"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelTop10Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.percent"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "percent"
        End Get
    End Property
End Class
