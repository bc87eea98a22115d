' Exposes a FontBold element to scripts for Excel text effect format objects. The resolver
' declares a text effect format subject and an MsoTriState result, and InitializeMetadata
' registers its one action. That action runs only when the previous step in the accessor chain
' resolved to a text effect format. It then either writes the unquoted script value to the
' object's FontBold or reads FontBold back as a tri-state result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exporting as IElementResolver lets a MEF container discover this resolver without explicit
''' registration.
''' </summary>
<Export(GetType(IElementResolver))>   _
Public Class FontBoldResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fontbold"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FontBold"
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
            Return "fontbold"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Nothing is passed for the attributes; the action's constructor supplies the subject and
        ' result type ids itself.
        _actions.Add(New action_texteffectformat_fontbold(Nothing))
    End Sub


    Public Class action_texteffectformat_fontbold
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked, not the object it holds.
            If accessor.prev.result.TypeId = ExcelTextEffectFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim bold As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                With accessor.prev.result.Obj
                    .FontBold = bold
                End With
                ' A write returns the subject rather than the new value, so a chain keeps pointing
                ' at the format object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim b As Object = .FontBold
                    accessor.result = OfficeMsoTriStateType.Result(b)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

End Class
