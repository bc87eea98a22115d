Imports System.IO
Imports cyrevan.script.common
Imports Xunit

''' <summary>
''' Office jobs (J12 to J23): script lines as README.md types them, run via the engine over both
''' plug-ins and the Excel stand-in.
''' </summary>
Public Class OfficeJobsTests

    <Fact>
    Public Sub J12_FileDialogAcceptsAtOnceWithItsInitialFile()
        Dim e = TestEngine.StartExcel()
        Dim file = Path.Combine(Path.GetTempPath(), "Budget.xlsx").Replace("\", "/")
        ' 3 is MsoFileDialogType.msoFileDialogFilePicker, as OfficeConstantsTests checks.
        e.Run("fd = app.FileDialog(3)")
        e.Run("fd.Title = ""Pick a workbook""")
        e.Run("fd.InitialFileName = """ & file & """")
        ' Show returns -1 without any user input, and the selection is the initial file name, even
        ' though the test never creates that file.
        Assert.Equal(-1, e.Run("fd.Show").Obj)
        Assert.Equal(file, e.Run("fd.SelectedItems.Item(1)").Obj)
        ' Filters.Add gives the new filter, whose Description is its first argument.
        Assert.Equal("Workbooks", e.Run("fd.Filters.Add(""Workbooks"", ""*.xlsx"").Description").Obj)
    End Sub

    <Fact>
    Public Sub J13_CommandBarsKnowTheirApplicationAndCreator()
        Dim e = TestEngine.StartExcel()
        Assert.Equal("Microsoft Excel", e.Run("app.CommandBars.Application.Name").Obj)
        Assert.Equal(1480803660, e.Run("app.CommandBars.Creator").Obj)
    End Sub

    <Fact>
    Public Sub J14_CommandBarsAndControls()
        Dim e = TestEngine.StartExcel()
        e.Run("cbs = app.CommandBars")
        ' The count is taken first, so the test relies only on Add raising it by one, whatever
        ' bars the session starts with.
        Dim count = CInt(e.Run("cbs.Count").Obj)
        Assert.Equal("Standard", e.Run("cbs.Item(""Standard"").Name").Obj)
        e.Run("bar = cbs.Add(""MyBar"", 1, False, True)")
        e.Run("bar.Visible = True")
        Assert.Equal(True, e.Run("bar.Visible").Obj)
        Assert.Equal(count + 1, e.Run("cbs.Count").Obj)
        ' Run splits at the first = outside quotes, so the control made by Add(1) gets its caption
        ' in the same line.
        e.Run("bar.Controls.Add(1).Caption = ""Run""")
        Assert.Equal(1, e.Run("bar.Controls.Count").Obj)
        Assert.Equal("&Save", e.Run("cbs.FindControl(1, 3).Caption").Obj)
    End Sub

    <Fact>
    Public Sub J15_AddInsHelpSmartDocumentAndNewFile()
        Dim e = TestEngine.StartExcel()
        Assert.Equal(1, e.Run("app.COMAddIns.Count").Obj)
        Assert.Equal("ScriptHost.Connect", e.Run("app.COMAddIns.Item(1).ProgId").Obj)
        e.Run("app.Assistance.ShowHelp(""xlmain11.chm"", """")")
        Assert.Equal("", e.Run("wb.SmartDocument.SolutionID").Obj)
        ' The template path is passed as written, and Add returns True although the test creates
        ' no such file.
        Assert.Equal(True, e.Run("app.NewWorkbook.Add(""" & Path.GetTempPath().Replace("\", "/") & "Tmpl.xltx"")").Obj)
    End Sub

    <Fact>
    Public Sub J16_CustomXmlPartsAreParsedAndQueried()
        Dim e = TestEngine.StartExcel()
        ' Add parses the quoted XML, and the part's DocumentElement and an XPath query then read
        ' it back.
        e.Run("part = wb.CustomXMLParts.Add(""<root><a>1</a></root>"")")
        Assert.Equal("root", e.Run("part.DocumentElement.BaseName").Obj)
        Assert.Equal("1", e.Run("part.SelectSingleNode(""/root/a"").Text").Obj)
        Assert.Equal(1, e.Run("wb.CustomXMLParts.Count").Obj)
    End Sub

    <Fact>
    Public Sub J17_TextOfATextBoxWithItsEffects()
        Dim e = TestEngine.StartExcel()
        e.Run("ws = app.Range(""A1"").Worksheet")
        e.Run("tr = ws.Shapes.AddTextbox(1, 10, 10, 200, 50).TextFrame2.TextRange")
        e.Run("tr.Text = ""Hello world""")
        ' Characters(1, 5) counts from one, so it gives the first five characters of Hello world.
        Assert.Equal("Hello", e.Run("tr.Characters(1, 5).Text").Obj)
        ' Bold here takes -1, the msoTrue value, and not a Boolean as on a range's font.
        e.Run("tr.Font.Bold = -1")
        Assert.Equal(-1, e.Run("tr.Font.Bold").Obj)
        e.Run("tr.Font.Glow.Radius = 8")
        ' CDbl lets the radius compare equal whatever numeric type it reads back as.
        Assert.Equal(8.0, CDbl(e.Run("tr.Font.Glow.Radius").Obj))
    End Sub

    <Fact>
    Public Sub J18_ThemeColoursAndFonts()
        Dim e = TestEngine.StartExcel()
        ' Colors(5) answers with the index it was asked for.
        Assert.Equal(5, e.Run("wb.Theme.ThemeColorScheme.Colors(5).ThemeColorSchemeIndex").Obj)
        Assert.Equal("Calibri Light", e.Run("wb.Theme.ThemeFontScheme.MajorFont.Item(1).Name").Obj)
    End Sub

    <Fact>
    Public Sub J19_DocumentPropertiesMetadataInspectorsWorkflow()
        Dim e = TestEngine.StartExcel()
        e.Run("wb.BuiltinDocumentProperties.Item(""Title"").Value = ""Budget""")
        Assert.Equal("Budget", e.Run("wb.BuiltinDocumentProperties.Item(""Title"").Value").Obj)
        Assert.Equal(0, e.Run("wb.ContentTypeProperties.Count").Obj)
        Assert.Equal("Comments and Annotations", e.Run("wb.DocumentInspectors.Item(1).Name").Obj)
        Assert.Equal(0, e.Run("wb.GetWorkflowTasks.Count").Obj)
    End Sub

    <Fact>
    Public Sub J20_SignaturesAndPermission()
        Dim e = TestEngine.StartExcel()
        Assert.Equal(0, e.Run("wb.Signatures.Count").Obj)
        e.Run("sig = wb.Signatures.AddSignatureLine")
        e.Run("sig.Setup.SuggestedSigner = ""Ann Lee""")
        Assert.Equal("Ann Lee", e.Run("sig.Setup.SuggestedSigner").Obj)
        Assert.Equal(False, e.Run("sig.IsSigned").Obj)
        ' The signature line added above takes the count from 0 to 1.
        Assert.Equal(1, e.Run("wb.Signatures.Count").Obj)
        e.Run("wb.Permission.Enabled = True")
        Assert.Equal(True, e.Run("wb.Permission.Enabled").Obj)
        ' Add returns the new permission entry, whose UserId echoes its first argument.
        Assert.Equal("ann@example.com", e.Run("wb.Permission.Add(""ann@example.com"", 1).UserId").Obj)
    End Sub

    <Fact>
    Public Sub J21_NoSharedWorkspaceAndNothingToSync()
        Dim e = TestEngine.StartExcel()
        Assert.Equal(False, e.Run("wb.SharedWorkspace.Connected").Obj)
        Assert.Equal(0, e.Run("wb.SharedWorkspace.Members.Count").Obj)
        Assert.Equal(0, e.Run("wb.Sync.Status").Obj)
        ' There is no assertion, so the test passes as long as GetUpdate resolves without
        ' throwing.
        e.Run("wb.Sync.GetUpdate")
    End Sub

    <Fact>
    Public Sub J22_MailEnvelopeOfASheet()
        Dim e = TestEngine.StartExcel()
        e.Run("ws = app.Range(""A1"").Worksheet")
        e.Run("ws.MailEnvelope.Introduction = ""Please review""")
        Assert.Equal("Please review", e.Run("ws.MailEnvelope.Introduction").Obj)
        Assert.Equal(1, e.Run("ws.MailEnvelope.CommandBars.Count").Obj)
    End Sub

    <Fact>
    Public Sub J23_LanguageSettingsAndWebPageFonts()
        Dim e = TestEngine.StartExcel()
        Assert.Equal(1033, e.Run("app.LanguageSettings.LanguageID(2)").Obj)
        Assert.Equal(12, e.Run("app.DefaultWebOptions.Fonts.Count").Obj)
        Assert.Equal("Times New Roman", e.Run("app.DefaultWebOptions.Fonts.Item(1).ProportionalFont").Obj)
    End Sub

End Class
