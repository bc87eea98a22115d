' Provides a script element named ThemeFont with a single action that reads or writes the
' ThemeFont property of an Excel font subject. The MEF-exported resolver registers that action in
' InitializeMetadata. Its CanHandle accepts a previous result whose type id is ExcelFontType.Id.
' Execute then either assigns the script value and passes the font result on, or wraps the current
' ThemeFont as an ExcelXlThemeFontType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.common

<Export(GetType(IElementResolver))>
Public Class ThemeFontResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_font_themefont(Nothing))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ThemeFont"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFontType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlThemeFontType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.themefont"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "themefont"
        End Get
    End Property

    Public Class action_font_themefont
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("font",
                        attributes,
                        ExcelFontType.Id, ExcelXlThemeFontType.Id)
        End Sub

        ''' <summary>
        ''' Only a font produced by the previous step qualifies. The block form of If here behaves
        ''' the same as the one-line checks in the sibling resolvers.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFontType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim themefont = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.ThemeFont = themefont
                ' A write hands back the font result, not the new theme font, so further steps in
                ' the chain still address the font.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim themefont = obj.ThemeFont
                ' A read wraps the value with ExcelXlThemeFontType, matching both ResultTypeIds
                ' and the result type id given to the constructor.
                accessor.result = ExcelXlThemeFontType.Result(themefont)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
