Imports Xunit

''' <summary>
''' Excel constants from the Excel root (J3), and constants that the Excel plug-in's build
''' reaches in other ways: from an interop enumeration, through a namespace, or built once from
''' a class that stands twice.
''' </summary>
Public Class ExcelConstantsTests

    <Fact>
    Public Sub ExcelConstantsGiveExcelValues()
        Dim engine = TestEngine.Create()
        Assert.Equal(1, CInt(engine.Run("Excel.XlYesNoGuess.xlYes").Obj))
        Assert.Equal(51, CInt(engine.Run("Excel.XlFileFormat.xlOpenXMLWorkbook").Obj))
        Assert.Equal(-4108, CInt(engine.Run("Excel.Constants.xlCenter").Obj))
        Assert.Equal(1, CInt(engine.Run("Excel.XlBuiltInDialog.xlDialogOpen").Obj))
    End Sub

    <Fact>
    Public Sub ConstantsReachedInOtherWaysResolve()
        Dim engine = TestEngine.Create()
        ' an interop enumeration of the Excel stand-in
        Assert.Equal(-4143, CInt(engine.Run("Excel.XlFileFormat.xlWorkbookNormal").Obj))
        ' a type name pointed at the namespace that holds it
        Assert.Equal(-4098, CInt(engine.Run("Excel.XlChartType.xl3DArea").Obj))
        ' a constant that stands twice, built once
        Assert.Equal(9, CInt(engine.Run("Excel.XlPaperSize.xlPaperA4").Obj))
        ' a descriptor that stands twice, built once
        Assert.Equal(4, CInt(engine.Run("Excel.XlTickMark.xlTickMarkCross").Obj))
    End Sub

End Class
