Imports cyrevan.script.common
Imports Xunit

Public Class LoadingTests

    <Fact>
    Public Sub ComposesResolversTypesAndTheExcelLanguageFromBothPlugIns()
        Dim engine = TestEngine.Create()
        ' Takes the assembly name of each composed resolver's type, once per assembly, so each
        ' plug-in DLL must export at least one resolver.
        Dim assemblies = engine.Resolvers.Select(Function(r) r.GetType().Assembly.GetName().Name).Distinct().ToList()
        Assert.Contains("cyrevanscriptofficeresolvers", assemblies)
        Assert.Contains("cyrevanscriptexcelresolvers", assemblies)
        Assert.Contains(engine.ResultTypes, Function(t) t.TypeId = "excel.worksheet")
        Assert.Contains(engine.ResultTypes, Function(t) t.TypeId = "office.msotristate")
        Assert.Equal({"Excel"}, engine.Languages.Select(Function(l) l.Name).ToArray())
    End Sub

    <Fact>
    Public Sub AConstantTakesNoArgument()
        Dim engine = TestEngine.Create()
        Assert.Equal(1, engine.Run("Excel.XlYesNoGuess.xlYes").Obj)
        ' xlYes(1) carries one argument, no action resolves it, and Resolve throws "cannot resolve
        ' xlYes on …", so the message names the constant.
        Dim e = Assert.Throws(Of ScriptException)(Function() engine.Run("Excel.XlYesNoGuess.xlYes(1)"))
        Assert.Contains("xlYes", e.Message)
    End Sub

End Class
