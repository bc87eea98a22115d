Imports System.IO
Imports cyrevan.script.common
Imports Xunit

''' <summary>
''' Excel jobs (J4 to J11, J13's Excel lines): script lines as README.md types them, run via
''' the engine over both plug-ins and the Excel stand-in.
''' </summary>
Public Class ExcelJobsTests

    ''' <summary>
    ''' Assigning to a bare name stores the chain's result as a session variable, and the result
    ''' carries the TypeId excel.application that later chains starting at app resolve against.
    ''' </summary>
    <Fact>
    Public Sub J4_AppStartGivesAVisibleApplication()
        Dim e = TestEngine.Create()
        Assert.Equal("excel.application", e.Run("app = Excel.AppStart").TypeId)
        Assert.Equal(True, e.Run("app.Visible").Obj)
        Assert.Equal("Microsoft Excel", e.Run("app.Name").Obj)
        Assert.Equal(0, e.Run("Excel.AppStart.Workbooks.Count").Obj)
    End Sub

    ''' <summary>
    ''' With no Excel running, the line still resolves and gives a result whose Obj is Nothing
    ''' rather than throwing.
    ''' </summary>
    <Fact>
    Public Sub J5_AttachGivesTheNullResultWhenNoExcelRuns()
        Assert.Null(TestEngine.Create().Run("Excel.Attach").Obj)
    End Sub

    <Fact>
    Public Sub J6_NavigatesToSheetsAndCells()
        Dim e = TestEngine.StartExcel()
        Assert.Equal("Book1", e.Run("wb.Name").Obj)
        ' Split ignores dots inside quotes and parentheses, so Range(""A1"") stays one element,
        ' and its argument reaches the resolver as the quoted text.
        Assert.Equal("Sheet1", e.Run("app.Range(""A1"").Worksheet.Name").Obj)
        Assert.Equal("Sheet1", e.Run("wb.Worksheets.Item(1).Name").Obj)
        Assert.Equal("", e.Run("app.ActiveSheet.Cells.Item(1, 1).Text").Obj)
    End Sub

    <Fact>
    Public Sub J7_SetPropertiesAreReadBack()
        Dim e = TestEngine.StartExcel()
        e.Run("app.Range(""A1"").Value = 42")
        ' The stored 42 reads back as the Double 42.0, and an Integer 42 would not equal it in
        ' this assert.
        Assert.Equal(42.0, e.Run("app.Range(""A1"").Value").Obj)
        e.Run("app.Range(""A1"").Font.Bold = True")
        Assert.Equal(True, e.Run("app.Range(""A1"").Font.Bold").Obj)
        e.Run("app.ActiveSheet.Name = ""Data""")
        Assert.Equal("Data", e.Run("wb.Worksheets.Item(1).Name").Obj)
        e.Run("app.Calculation = -4135")
        Assert.Equal(-4135, e.Run("app.Calculation").Obj)
        e.Run("f = app.FindFormat")
        ' A right side that starts with a session variable is evaluated as a chain, so the setter
        ' receives ReplaceFormat's object rather than its text.
        e.Run("app.FindFormat = app.ReplaceFormat")
        e.Run("app.ReplaceFormat = f")
        ' Same and NotSame check that each set stores the very object it was given: ReplaceFormat
        ' now holds f's object, and FindFormat holds a different one.
        Assert.Same(e.Run("f").Obj, e.Run("app.ReplaceFormat").Obj)
        Assert.NotSame(e.Run("f").Obj, e.Run("app.FindFormat").Obj)
    End Sub

    <Fact>
    Public Sub J8_MethodsWithoutArguments()
        Dim e = TestEngine.StartExcel()
        e.Run("app.Range(""A1"").Value = 5")
        e.Run("app.Calculate")
        Assert.Equal(True, e.Run("app.Range(""A1:B2"").Clear").Obj)
        Assert.Null(e.Run("app.Range(""A1"").Value").Obj)
        e.Run("wb.Save")
        ' Add gives the new sheet and Delete removes it, so the count falls back to the one sheet
        ' of a new workbook.
        e.Run("wb.Worksheets.Add.Delete")
        Assert.Equal(1, e.Run("wb.Worksheets.Count").Obj)
    End Sub

    <Fact>
    Public Sub J9_MethodsWithArgumentsAndAMissingFile()
        Dim e = TestEngine.StartExcel()
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Dim file = Path.Combine(folder, "Budget.xlsx").Replace("\", "/")
        Try
            e.Run("app.Range(""A1"").Value = 42")
            ' 51 is the XlFileFormat.xlOpenXMLWorkbook value checked in ExcelConstantsTests, and
            ' SaveAs gives the workbook, now named after the file.
            Assert.Equal("Budget.xlsx", e.Run("wb.SaveAs(""" & file & """, 51).Name").Obj)
            Assert.Equal("Budget.xlsx", e.Run("app.Workbooks.Open(""" & file & """).Name").Obj)
            Assert.Equal(42.0, e.Run("app.Range(""A1"").Value").Obj)
            ' Resolve rethrows the inner exception of a TargetInvocationException, so the missing
            ' file surfaces as FileNotFoundException and not as a wrapped exception.
            Assert.Throws(Of FileNotFoundException)(Function() e.Run("app.Workbooks.Open(""" & folder.Replace("\", "/") & "/none.xlsx"")"))
            Assert.Equal(4, e.Run("app.Range(""A1:B2"").Count").Obj)
            Assert.Equal("$A$1:$B$2", e.Run("app.Range(""A1"", ""B2"").Address").Obj)
            e.Run("app.Range(""A1"").Offset(1, 1).Value = 7")
            Assert.Equal(7.0, e.Run("app.Range(""B2"").Value").Obj)
            e.Run("c1 = app.Range(""C1"")")
            ' c1 is a session variable, so the argument reaches Copy as its Result and not as the
            ' text c1.
            e.Run("app.Range(""A1"").Copy(c1)")
            Assert.Equal(42.0, e.Run("c1.Value").Obj)
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub J10_CollectionsCountItemAndAdd()
        Dim e = TestEngine.StartExcel()
        Assert.Equal(1, e.Run("app.Workbooks.Count").Obj)
        Assert.Equal("Book1", e.Run("app.Workbooks.Item(1).Name").Obj)
        Assert.Equal("excel.workbook", e.Run("app.Workbooks.Item(""Book1"")").TypeId)
        ' A new workbook holds only Sheet1, so Add names the next sheet Sheet2 and Count becomes
        ' 2.
        Assert.Equal("Sheet2", e.Run("wb.Worksheets.Add.Name").Obj)
        Assert.Equal(2, e.Run("wb.Worksheets.Count").Obj)
    End Sub

    <Fact>
    Public Sub J11_WorksheetFunctionsUpToThirtyArguments()
        Dim e = TestEngine.StartExcel()
        e.Run("wf = app.WorksheetFunction")
        ' Numeric arguments give Doubles: 1 + 2 + 3.5 = 6.5, and the average (2 + 4 + 9) / 3 = 5.
        Assert.Equal(6.5, e.Run("wf.Sum(1, 2, 3.5)").Obj)
        Assert.Equal(9.0, e.Run("wf.Max(3, 9, 4)").Obj)
        Assert.Equal(5.0, e.Run("wf.Average(2, 4, 9)").Obj)
        Assert.Equal(1024.0, e.Run("wf.Power(2, 10)").Obj)
        Assert.Equal(3.14, e.Run("wf.Round(3.14159, 2)").Obj)
        Assert.Equal("Hello World", e.Run("wf.Proper(""hello world"")").Obj)
        Assert.Equal("a b", e.Run("wf.Trim(""  a   b  "")").Obj)
        ' The sum of 1 to 30 is 30 * 31 / 2 = 465, while a thirty-first argument makes the line
        ' fail with ScriptException.
        Assert.Equal(465.0, e.Run("wf.Sum(" & String.Join(", ", Enumerable.Range(1, 30)) & ")").Obj)
        Assert.Throws(Of ScriptException)(Function() e.Run("wf.Sum(" & String.Join(", ", Enumerable.Range(1, 31)) & ")"))
    End Sub

    <Fact>
    Public Sub J13_ApplicationParentAndCreator()
        Dim e = TestEngine.StartExcel()
        Assert.Equal("Microsoft Excel", e.Run("wb.Application.Name").Obj)
        Assert.Equal("16.0", e.Run("wb.Parent.Version").Obj)
        Assert.Equal("Sheet1", e.Run("app.Range(""A1"").Parent.Name").Obj)
        Assert.Equal(1480803660, e.Run("app.Creator").Obj)
    End Sub

End Class
