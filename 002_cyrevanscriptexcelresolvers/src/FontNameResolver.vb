' Provides a FontName element for Excel text effect format objects, reading and writing the font
' name as a string. InitializeMetadata registers one action whose base constructor records a text
' effect format subject and a string result. The action accepts an accessor only if the previous
' step resolved to a text effect format. A write takes the value's StrVal rather than AnyVal,
' strips quotes and assigns FontName, while a read converts FontName with CStr into a string
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF as an IElementResolver, like the other font resolvers.
''' </summary>
<Export(GetType(IElementResolver))>   _
Public Class FontNameResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fontname"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FontName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTextEffectFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' Unlike the bold and italic resolvers, the result type here is a plain string, not a
    ''' tri-state.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fontname"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_texteffectformat_fontname(Nothing))
    End Sub


    Public Class action_texteffectformat_fontname
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTextEffectFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim Name As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                With accessor.prev.result.Obj
                    .FontName = Name
                End With
                ' Returning the previous result on a write leaves the text effect format as the
                ' chain's current value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim n As Object = .FontName
                    accessor.result = StringType.Result(CStr(n))
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

End Class
