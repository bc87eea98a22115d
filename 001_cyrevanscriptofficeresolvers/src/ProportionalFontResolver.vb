' Gets or sets the ProportionalFont name of a web page font, and is exported through MEF as an
' IElementResolver. InitializeMetadata registers one action keyed on OfficeWebPageFontType.
' CanHandle checks the previous result's type id, and Execute either assigns a new font name or
' returns the current one as a StringType result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ProportionalFontResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_webpagefont_proportionalfont as New action_webpagefont_proportionalfont(0)
        _actions.Add(action_webpagefont_proportionalfont)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ProportionalFont"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeWebPageFontType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' String results only, because the single action converts both the assigned and the
            ' read font name as strings.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.proportionalfont"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ProportionalFontResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "proportionalfont"
        End Get
    End Property

    Public Class action_webpagefont_proportionalfont
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("webpagefont", attributes,OfficeWebPageFontType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a web page font; Execute uses the previous result's object without a second
        ''' type check.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeWebPageFontType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Set mode takes StrVal through ScriptUtils.UndoubleQuotes and assigns it; the web
            ' page font object, not the string, is left as the result, so a chained step keeps
            ' working on the same font.
            If accessor.isSettingValue Then
                Dim setting_value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                With accessor.prev.result.Obj
                    .ProportionalFont = setting_value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Get mode wraps the current name as a StringType result and marks the accessor
                ' resolved.
                With accessor.prev.result.Obj
                    Dim cur_value = .ProportionalFont
                    accessor.result = StringType.Result(cur_value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

End Class
