' Stand-in for Office (no Office, no COM on these machines): a workbook's theme, its twelve
' colours and its heading fonts, as a plain default theme.
Namespace Excel

    Public Class OfficeTheme
        Public ReadOnly Property ThemeColorScheme As New ThemeColorScheme()
        Public ReadOnly Property ThemeFontScheme As New ThemeFontScheme()
    End Class

    Public Class ThemeColorScheme
        Private ReadOnly _colors As New List(Of ThemeColor)

        Public Sub New()
            For i = 1 To 12   ' msoThemeDark1 .. msoThemeFollowedHyperlink
                _colors.Add(New ThemeColor(i))
            Next
        End Sub

        Public Function Colors(Index As Object) As ThemeColor
            Return _colors(CInt(Index) - 1)
        End Function
    End Class

    Public Class ThemeColor
        Public Sub New(index As Integer)
            ThemeColorSchemeIndex = index
        End Sub

        Public ReadOnly Property ThemeColorSchemeIndex As Integer
    End Class

    Public Class ThemeFontScheme
        Public ReadOnly Property MajorFont As New ThemeFonts("Calibri Light")
    End Class

    ''' <summary>The fonts of one scheme, by MsoFontLanguageIndex: 1 Latin, 2 complex script, 3 East Asian.</summary>
    Public Class ThemeFonts
        Inherits OfficeCollection(Of ThemeFont)

        Public Sub New(latin As String)
            Items.Add(New ThemeFont(latin))
            Items.Add(New ThemeFont(""))
            Items.Add(New ThemeFont(""))
        End Sub
    End Class

    Public Class ThemeFont
        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public Property Name As String
    End Class

End Namespace
