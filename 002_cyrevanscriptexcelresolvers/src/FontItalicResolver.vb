' Gives scripts a FontItalic element on Excel text effect format objects, following the same
' pattern as the bold resolver. Metadata ties a text effect format subject to an MsoTriState
' result, and InitializeMetadata adds the single action. When the prior accessor step produced a
' text effect format, that action sets FontItalic from the unquoted script value, or reads it and
' wraps it as a tri-state result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF export makes this class available to whatever imports IElementResolver instances.
''' </summary>
<Export(GetType(IElementResolver))>   _
Public Class FontItalicResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId forwards to this shared string, so both give the same identifier.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fontitalic"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FontItalic"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTextEffectFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fontitalic"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_texteffectformat_fontitalic(Nothing))
    End Sub


    Public Class action_texteffectformat_fontitalic
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTextEffectFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue selects between an assignment and a read on the same object.
            If accessor.isSettingValue Then
                Dim italic As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                With accessor.prev.result.Obj
                    .FontItalic = italic
                End With
                ' After a write, the accessor result stays the format object, so further steps in
                ' a chain still have it as their subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim i As Object = .FontItalic
                    accessor.result = OfficeMsoTriStateType.Result(i)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

End Class
