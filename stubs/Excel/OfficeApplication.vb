' Stand-in for Excel and Office (no Excel, no COM on these machines): what the application hands
' out beside workbooks: COM add-ins, help, the new-workbook list, language settings, the default
' web options with their fonts, and a sheet's e-mail envelope. No help window opens and no mail
' is sent.
Namespace Excel

    Public Class COMAddIns
        Inherits OfficeCollection(Of COMAddIn)

        Public Sub New(ParamArray progIds As String())
            MyBase.New(Function(a) a.ProgId)
            For Each p In progIds
                Items.Add(New COMAddIn(p))
            Next
        End Sub
    End Class

    Public Class COMAddIn
        Public Sub New(progId As String)
            Me.ProgId = progId
        End Sub

        Public ReadOnly Property ProgId As String
    End Class

    Public Class IAssistance
        ''' <summary>Opens no window: nothing may wait for a person.</summary>
        Public Sub ShowHelp(Optional HelpId As Object = Nothing, Optional Scope As Object = Nothing)
        End Sub
    End Class

    ''' <summary>The files listed in the New Workbook pane.</summary>
    Public Class NewFile
        Private ReadOnly _files As New List(Of String)

        Public Function Add(FileName As Object, Optional Section As Object = Nothing, Optional DisplayName As Object = Nothing, Optional Action As Object = Nothing) As Boolean
            _files.Add(CStr(FileName))
            Return True
        End Function
    End Class

    Public Class LanguageSettings
        ''' <summary>The stand-in is an English (United States) install: 1033 for every MsoAppLanguageID.</summary>
        Public Function LanguageID(Id As Object) As Integer
            Return 1033
        End Function
    End Class

    Public Class DefaultWebOptions
        Public ReadOnly Property Fonts As New WebPageFonts()
    End Class

    ''' <summary>One font pair per MsoCharacterSet, 1 to 12.</summary>
    Public Class WebPageFonts
        Inherits OfficeCollection(Of WebPageFont)

        Public Sub New()
            For i = 1 To 12
                Items.Add(New WebPageFont())
            Next
        End Sub
    End Class

    Public Class WebPageFont
        Public Property ProportionalFont As String = "Times New Roman"
    End Class

    Public Class MsoEnvelope
        Public Sub New(application As Object)
            CommandBars = New CommandBars(application, "Envelope")
        End Sub

        Public Property Introduction As String = ""
        Public ReadOnly Property CommandBars As CommandBars
    End Class

End Namespace
