' Runs the add action of a script chain: it takes the object that the previous accessor step
' produced, calls that object's Add with zero to eleven script arguments, and stores the wrapped
' return value back on the same accessor. Execute is the only entry point. It reads the previous
' step's result, and it writes result and resolved on the current accessor. The caller reads these
' after the call. So the previous step must already be evaluated before this action runs.
Imports cyrevan.script.common
Partial Public Class AddResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_names_add
        Inherits ElementResolverAction

        ''' <summary>
        ''' Picks one branch by how many parameters the accessor carries. Each parameter is
        ''' converted through ScriptUtils.ParseAccessorParam and passed to Add in the same order.
        ''' The resolver, scope and context arguments are not read here. The same accessor object
        ''' both supplies the input, through prev and param1 to param11, and receives the output.
        ''' The return value is simply accessor.result, so callers can use either one.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The checks run from zero upward, and the first HasNParams that is true picks the
            ' branch. When no check matches, for example with twelve or more parameters, no branch
            ' runs. In that case result and resolved keep whatever values they had before, and
            ' that old result is what gets returned.
            If accessor.Has0Params Then
                ' The previous step's result is used as the target of Add. If prev or its result
                ' is Nothing, this line throws a NullReferenceException, because the member access
                ' happens before any argument is parsed.
                Dim senderobj = accessor.prev.result.Obj
                ' With no script arguments, Add is called with an empty argument list. Any
                ' defaults are left to the target's own Add.
                Dim retObj = senderobj.Add()
                ' The raw return value of Add is wrapped by ExcelNameType.Result, so the next step
                ' in the chain receives a typed result instead of the bare object.
                accessor.result = ExcelNameType.Result(retObj)
                ' This flag tells the caller that this accessor produced a value. Every branch
                ' sets it only after result is assigned, so a failing Add or parse leaves it
                ' untouched.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim senderobj = accessor.prev.result.Obj
                ' Each raw accessor parameter is parsed once, in order, before Add is called. A
                ' parse failure therefore stops the branch before the target is touched.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim retObj = senderobj.Add(param1)
                accessor.result = ExcelNameType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim senderobj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' The position of each argument is kept: the parsed param1 always goes first,
                ' param2 second, and so on. Reordering these variables would change which value
                ' Add receives in each slot.
                Dim retObj = senderobj.Add(param1, param2)
                accessor.result = ExcelNameType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim senderobj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim retObj = senderobj.Add(param1, param2, param3)
                accessor.result = ExcelNameType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim senderobj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim retObj = senderobj.Add(param1, param2, param3, param4)
                accessor.result = ExcelNameType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim senderobj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim retObj = senderobj.Add(param1, param2, param3, param4, param5)
                accessor.result = ExcelNameType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim senderobj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim retObj = senderobj.Add(param1, param2, param3, param4, param5, param6)
                accessor.result = ExcelNameType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim senderobj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim retObj = senderobj.Add(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = ExcelNameType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim senderobj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim retObj = senderobj.Add(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = ExcelNameType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim senderobj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim retObj = senderobj.Add(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = ExcelNameType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                Dim senderobj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim retObj = senderobj.Add(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = ExcelNameType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                Dim senderobj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' All eleven parsed values go to Add in a single call, so the target sees the full
                ' argument list at once and not a series of partial calls.
                Dim retObj = senderobj.Add(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
                accessor.result = ExcelNameType.Result(retObj)
                accessor.resolved = True
            End If
            ' When a branch ran, this is the wrapped result of Add. When none ran, it is the
            ' accessor's earlier result, which may be Nothing.
            Return accessor.result
        End Function
    End Class

End Class
