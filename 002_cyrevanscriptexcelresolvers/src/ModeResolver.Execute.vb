Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'''ExcelResolvers_WorksheetFunction_Statistical
Partial Public Class ModeResolver
    Inherits AbstractExcelResolver

    '''1.Mode

    Partial Public Class action_worksheetfunction_mode
        Inherits ElementResolverAction

        '''1.Mode
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Dispatch on the number of script arguments. The Mode call lists its arguments
            ' one by one, so each branch has the argument count fixed in its own source, and
            ' each count from 1 to 30 needs its own branch. Passing exactly the arguments the
            ' script supplied leaves Excel's remaining optional slots omitted rather than
            ' filled. The tests run in ascending order and the first true one wins.
            If accessor.Has1Params Then
                ' The function object comes from the previous element in the chain, so this
                ' action only works after an element whose result holds it. If accessor.prev
                ' is Nothing, this line throws before any parameter is parsed.
                Dim instance1 = accessor.prev.result.Obj
                ' The parsed value is handed to Mode as it is, with no further conversion in
                ' this method. Its form decides what Excel sees, whether a single value or a
                ' range.
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' A single argument can itself be a range or array, so one argument can still
                ' carry many values. For example, a range holding 4, 7, 7, 9 gives 7. If no
                ' value repeats, as in 1, 2, 3, Excel's MODE has no result and the worksheet
                ' function call raises an error. The two assignments after it are then
                ' skipped, so neither result nor resolved changes.
                Dim resultTemp = instance1.Mode(arg1)
                ' The number is stored on the accessor before resolved is set. That order
                ' means resolved never reads True beside a stale result, and a failure here
                ' leaves resolved untouched.
                accessor.result = DoubleType.Result(resultTemp)
                ' Set last, so an exception from parsing, from Mode or from the wrapping above
                ' leaves this element unresolved.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' The function object is read again inside this branch, since each ElseIf block
                ' has its own locals. Only one branch runs per call, so accessor.prev is read once
                ' for each Execute. How many parameters were given has no bearing on which object
                ' is used.
                Dim instance1 = accessor.prev.result.Obj
                ' Parameters are parsed left to right and all of them before the call. If
                ' parsing param2 fails, the parsed param1 is dropped and Mode is never called.
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' param2 goes through the same parser as param1. The two parsed values stay
                ' separate and reach Mode as two positional arguments. Mode then pools their
                ' values itself, so the method does no merging of its own.
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Two different values, as in Mode(2, 5), have no repeat, so the call raises
                ' an error. Mode(5, 5) gives 5.
                Dim resultTemp = instance1.Mode(arg1, arg2)
                ' The raw value from Mode is wrapped before it is stored. For Mode(5, 5) the
                ' stored result wraps 5. The closing Return then hands back this same
                ' accessor.result, so the caller sees the wrapped value and not resultTemp.
                accessor.result = DoubleType.Result(resultTemp)
                ' After this line control leaves the If block and reaches the Return. The caller
                ' therefore sees resolved as True together with the result stored just above.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' The names instance1, arg1 and so on were also declared in the branches above.
                ' Visual Basic scopes a Dim inside an If or ElseIf block to that block, so the
                ' same names can be reused without a clash.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' With three parameters, param3 is the last one read. Fields from param4 upward
                ' are not touched in this branch, whatever they hold.
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Mode(1, 4, 4) gives 4, the only value seen twice.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3)
                ' For Mode(1, 4, 4) the value 4 is wrapped and stored. A later element that reads
                ' this accessor's result gets the wrapped 4.
                accessor.result = DoubleType.Result(resultTemp)
                ' This is the last statement of the branch. No other branch runs afterwards, even
                ' if a higher HasNParams test would also be true.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' The object is taken into a local before any parameter is parsed. The Mode call
                ' below uses that local, and the parse calls in between never read it.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' param4 is parsed last here. Its parsed value takes the fourth position in the
                ' call below, matching the position the script gave it.
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' All arguments form one pool of values, so Mode(5, 8, 8, 1) gives 8 whichever
                ' slots hold the 8s.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4)
                ' For Mode(5, 8, 8, 1), the 8 that Mode returns is wrapped and stored. resultTemp
                ' itself is not kept past this branch.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' The five-parameter branch reads the function object the same way the smaller
                ' branches do. Which object Mode runs on depends only on the previous element's
                ' result, not on the parameter count.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' param5 completes the set of five. If it fails to parse, the four values parsed
                ' before it are dropped along with the branch's locals, and Mode is never called.
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Mode(2, 2, 2, 9, 9) gives 2, since 2 occurs three times against two for 9.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5)
                ' Trace for Mode(3, 3, 1, 1, 1): the value 1 occurs three times and 3 twice, so
                ' Mode returns 1, and the stored result wraps 1.
                accessor.result = DoubleType.Result(resultTemp)
                ' resolved is only ever set to True here, never back to False. An element already
                ' marked resolved stays so after a later call whose branch throws.
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six parameters: the function object is fetched first, then all six values are
                ' parsed in order.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' param6 is the last one read in this branch. Any value parsed here is passed on
                ' unchanged, with no checks in this method.
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Zero counts as an ordinary value: Mode(7, 7, 0, 0, 0, 4) gives 0.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6)
                ' Trace for Mode(4, 4, 4, 2, 2, 9): 4 occurs three times, 2 twice and 9 once, so 4
                ' is returned, then wrapped and stored.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' In the seven-parameter branch, as in the others, the object's Mode member is
                ' only called after all seven values below are parsed.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' param7 is the last one read for seven parameters. The arguments keep their
                ' script order, although Mode's result depends only on how often each value
                ' occurs.
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Negative values count like any other: Mode(-3, -3, 2, 2, 2, 5, 6) gives 2,
                ' with three 2s against two -3s.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7)
                ' Trace for Mode(10, 20, 20, 30, 30, 30, 40): the counts are 10 once, 20 twice, 30
                ' three times and 40 once, so 30 is returned and stored.
                accessor.result = DoubleType.Result(resultTemp)
                ' Marks the element resolved once its seven-argument result is in place.
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Eight parameters: the previous element's object is read first, as in every
                ' branch.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' param8 is the last parse for this count. The call below must list arg1 through
                ' arg8 in order, and no more.
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Values are compared as numbers, so Mode(1.5, 1.5, 1.25, 2, 3, 4, 5, 6) gives
                ' 1.5.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8)
                ' Trace for eight arguments 1, 2, 3, 4, 5, 6, 7, 7: only 7 repeats, so Mode
                ' returns 7 and the stored result wraps 7.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine parameters: object first, then nine parses in index order.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' param9 closes the nine-argument set. Should it throw, result and resolved keep
                ' whatever values they had when Execute was entered.
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Mode(9, 8, 7, 6, 5, 4, 3, 2, 1) raises an error, because nine distinct
                ' values contain no repeat.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9)
                ' Trace for Mode(0, 0, 1, 1, 1, 2, 2, 2, 2): 0 occurs twice, 1 three times and 2
                ' four times, so 2 is wrapped and stored.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' The ten-parameter branch starts like all the others. The object is read from the
                ' previous element's result before any parsing.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' param10 is the tenth and last value read here. Two-digit indexes follow the same
                ' pattern: argN always comes from paramN.
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Mode(1, 2, 3, 4, 5, 6, 7, 8, 10, 10) gives 10. One repeated pair is enough
                ' among ten arguments.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10)
                ' Trace for ten arguments with 5 three times, 6 twice and five other distinct
                ' values: 5 has the highest count, so 5 is stored.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven parameters: the same fetch-then-parse order as the branches above.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Every parameter up to the eleventh must parse before Mode runs. A failure on
                ' param11 still leaves result and resolved as they were on entry.
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' All eleven parsed values go into one call. For eleven arguments where 9 occurs
                ' four times and 2 three times, Mode returns 9.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11)
                ' The eleven-argument result is wrapped the same way as every smaller count, so
                ' later elements see one result shape whatever the parameter count.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve parameters: the function object is taken first.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' param12 is the last parse for twelve arguments. Nothing in this branch reads
                ' param13 or beyond.
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Ranges and single values may be mixed across the twelve slots. Their values
                ' are pooled before the most frequent one is picked.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12)
                ' Trace for twelve arguments where 3 occurs five times and every other value once:
                ' 3 is returned and wrapped.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen parameters: the object is read, then each paramN is parsed into argN.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' param13 ends the list for this branch. A failed parse here still stops the
                ' branch before Mode.
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Thirteen arguments with the value 4 in three slots and every other value
                ' once give 4.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13)
                ' Stores the wrapped thirteen-argument result, so it is in place before the
                ' resolved flag is raised.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen parameters: the same opening step as every branch.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' param14 is read last. The fourteen locals exist only inside this ElseIf block.
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' If the same value appears in every one of the fourteen slots, that value is
                ' the mode.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14)
                ' Trace for fourteen arguments where 7 fills ten slots and 8 fills four: 7 occurs
                ' more often, so it is stored.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen parameters: function object first, then fifteen parses.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' param15 closes the fifteen-value set.
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Each argN comes from paramN with the same index. Keeping the indexes aligned
                ' keeps each script argument in the slot the script gave it.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15)
                ' Trace for fifteen arguments, 0 through 13 plus a second 13: 13 alone repeats, so
                ' 13 is wrapped and stored.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen parameters: the object comes from the previous element's result as
                ' before.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' param16 is the last value parsed for this count.
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' With sixteen arguments where 3 appears four times and 11 appears twice, the
                ' result is 3.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16)
                ' The wrapped result replaces whatever accessor.result held before. The earlier
                ' value is not kept anywhere by this method.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen parameters: same fetch-then-parse order.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' param17 is parsed last. Up to this point no call has been made on the function
                ' object.
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' The number of names in this call must equal the number of parseParams above
                ' it. A mismatch would leave a parsed value unused or refer to an undeclared
                ' one.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17)
                ' Trace for seventeen arguments where 1 occurs six times and 2 five times: 1 is
                ' returned and stored.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen parameters: the function object is read first.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' param18 completes the eighteen-value list passed below.
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Eighteen arguments: seventeen distinct values plus one copy of 12 give 12.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18)
                ' Stores the eighteen-argument result before resolved is set, following the same
                ' order as every branch.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen parameters: the object is taken before parsing.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' param19 is the last one read here. Its parsed form, single value or range,
                ' decides what Mode sees in position nineteen.
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' If every value among the nineteen arguments differs, this call raises an
                ' error. The assignments after it are then skipped.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19)
                ' Trace for nineteen arguments where 4 occurs three times and the rest once: 4 is
                ' returned and wrapped.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty parameters: function object first, then twenty parses in order.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' param20 closes the twenty-value list.
                Dim arg20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Twenty arguments, where 0 and 1 each alternate ten times, still hold
                ' repeats, so the call returns a value rather than raising an error.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20)
                ' Stores the twenty-argument result. The Return below hands this same value back
                ' to the caller.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one parameters: same opening step.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim arg20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' param21 is parsed last for this count.
                Dim arg21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Twenty-one arguments with 6 appearing five times and no other value more
                ' than twice give 6.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21)
                ' The wrapped result is kept on the accessor, where a later element or the caller
                ' can read it.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two parameters: the object is read from accessor.prev.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim arg20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim arg21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' param22 is the last parse in this branch.
                Dim arg22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Only the first twenty-two parameters are read in this branch. Any parameter
                ' past that index is not looked at.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22)
                ' Trace for twenty-two arguments where 50 occurs twice and every other value once:
                ' 50 is returned and wrapped.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three parameters: fetch first, parse after.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim arg20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim arg21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim arg22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' param23 ends the twenty-three-value list.
                Dim arg23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Twenty-three arguments: twenty-two distinct values plus one extra 100 give
                ' 100.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23)
                ' Stores the twenty-three-argument result in the same wrapped form as every other
                ' count.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four parameters: function object first.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim arg20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim arg21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim arg22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim arg23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' param24 is parsed last. Like each arg, it goes to the call in its own position.
                Dim arg24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' With twenty-four arguments where 2.5 occurs three times and every other
                ' value once, the result is 2.5.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24)
                ' Trace for twenty-four arguments where 9 occurs eight times and 1 six times: 9 is
                ' stored.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five parameters: the same opening step as before.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim arg20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim arg21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim arg22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim arg23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim arg24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' param25 completes this branch's list of values.
                Dim arg25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' With twenty-five arguments, a value seen twice beats values seen once.
                ' Mode(… 8, 8 …) with no other repeat gives 8.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24, arg25)
                ' Stores the twenty-five-argument result. resolved follows on the next line.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six parameters: object read from the previous element.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim arg20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim arg21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim arg22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim arg23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim arg24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim arg25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' param26 is the last one read here.
                Dim arg26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' As with fewer arguments, every one of these twenty-six values is parsed
                ' before the call. The function object is not touched until then.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24, arg25, arg26)
                ' Trace for twenty-six arguments where 3 occurs seven times and no other value
                ' more than three times: 3 is wrapped and stored.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven parameters: fetch, then parse in index order.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim arg20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim arg21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim arg22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim arg23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim arg24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim arg25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim arg26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' param27 closes the twenty-seven-value list.
                Dim arg27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Twenty-seven arguments where -1 appears four times and 0 three times give
                ' -1.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24, arg25, arg26, arg27)
                ' Stores the twenty-seven-argument result, so the caller's returned value and
                ' accessor.result agree.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight parameters: the object is taken first.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim arg20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim arg21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim arg22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim arg23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim arg24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim arg25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim arg26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim arg27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' param28 is the last parse for this count.
                Dim arg28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' With twenty-eight identical arguments of 5, the result is 5.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24, arg25, arg26, arg27, arg28)
                ' Stores the twenty-eight-argument result in the usual wrapped form.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine parameters: the same fetch-then-parse opening.
                Dim instance1 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim arg20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim arg21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim arg22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim arg23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim arg24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim arg25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim arg26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim arg27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim arg28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' param29 ends the list. Only param30 stays unread in this branch.
                Dim arg29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Twenty-nine arguments, all distinct, raise an error. Changing one of them to
                ' equal another turns that shared value into the result.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24, arg25, arg26, arg27, arg28, arg29)
                ' Trace for twenty-nine arguments where 15 occurs three times and the rest once:
                ' 15 is returned and stored.
                accessor.result = DoubleType.Result(resultTemp)
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' This is the last branch because thirty is the most arguments Excel's MODE
                ' accepts. A thirty-first parameter reaches no branch and falls through to the
                ' return at the end.
                Dim instance1 = accessor.prev.result.Obj
                ' The thirty parses follow the same index pattern as every smaller branch,
                ' starting at param1.
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim arg20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim arg21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim arg22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim arg23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim arg24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim arg25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim arg26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim arg27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim arg28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim arg29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 is the highest parameter this method reads in any branch. A further
                ' count would need its own HasNParams test, parses and call with matching names.
                Dim arg30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' With thirty distinct values nothing repeats and the call raises an error.
                ' Making any one of them equal to another gives that shared value as the mode.
                Dim resultTemp = instance1.Mode(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24, arg25, arg26, arg27, arg28, arg29, arg30)
                ' Stores the thirty-argument result, wrapped like every other count.
                accessor.result = DoubleType.Result(resultTemp)
                ' Raises the resolved flag for the largest parameter count this method handles.
                accessor.resolved = True
            End If
            ' This return runs in every case. When no HasNParams test matched, as with no
            ' parameters or more than thirty, no branch ran: accessor.result is handed back as
            ' it stood on entry, and resolved is not set to True by this method.
            Return accessor.result
        End Function
    End Class
End Class
