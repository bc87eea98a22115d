Imports cyrevan.script.common
Imports Xunit

Public Class OfficeConstantsTests

    <Fact>
    Public Sub OfficeConstantsComeFromTheOfficeRoot()
        Dim engine = TestEngine.Create()
        ' Office constants come back as Integers, and msoTrue is -1.
        Assert.Equal(-1, engine.Run("Office.MsoTriState.msoTrue").Obj)
        Assert.Equal(3, engine.Run("Office.MsoFileDialogType.msoFileDialogFilePicker").Obj)
        Assert.Equal(1, engine.Run("Office.MsoBarPosition.msoBarTop").Obj)
    End Sub

    <Fact>
    Public Sub AnimationConstantsResolveOnTheAnimationType()
        Assert.Equal(18, TestEngine.Create().Run("Office.MsoAnimationType.msoAnimationPrinting").Obj)
    End Sub

    <Fact>
    Public Sub AnOfficeConstantTakesNoArgument()
        ' The argument leaves msoTrue unresolved, and Resolve's message names the element it could
        ' not resolve.
        Dim e = Assert.Throws(Of ScriptException)(Function() TestEngine.Create().Run("Office.MsoTriState.msoTrue(1)"))
        Assert.Contains("msoTrue", e.Message)
    End Sub

End Class
