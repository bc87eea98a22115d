Imports cyrevan.script.common

Partial Public Class MaxResolver
    Inherits AbstractExcelResolver
    Partial Public Class action_worksheetfunction_max
        Inherits ElementResolverAction

        ''' <summary>
        ''' Execute resolves a MAX call that carries one to thirty script arguments. It finds
        ''' the branch whose count matches, parses each argument, calls Max on the object the
        ''' preceding element resolved to, stores the number as a double script value and sets
        ''' resolved. With zero arguments or more than thirty no branch matches, so result and
        ''' resolved keep whatever they held before. If parsing or Max throws, the exception
        ''' propagates with result and resolved untouched, because both are written only after
        ''' the call returns.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The chain tests Has1Params first and stops at the first flag that is true. If
            ' two flags were ever true at once, the lower count would win and the
            ' higher-numbered params would never be read. Each branch passes exactly as many
            ' values as its flag names, and that pairing is what keeps arguments from being
            ' dropped or passed twice.
            If accessor.Has1Params Then
                ' f1 is the object held by the preceding element's result, and Max is invoked
                ' on it. If prev or its result is Nothing, this member access throws before
                ' any argument is parsed.
                Dim f1 = accessor.prev.result.Obj
                ' Each raw script parameter is turned into a value before it reaches Max. For
                ' a single argument, param1 is the only one read.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With one script argument of 7 this is Max(7), which the worksheet MAX
                ' returns as 7.
                Dim v = f1.Max(p1)
                ' Max's return value is wrapped as a double script value so later script steps
                ' receive a script value rather than the raw number.
                accessor.result = DoubleType.Result(v)
                ' resolved is set only after result is assigned. Any code that sees resolved
                ' as true also finds the wrapped value already in result.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' This is reached only when Has1Params was false. The same preceding object is
                ' read again, because every branch takes its own copy of f1.
                Dim f1 = accessor.prev.result.Obj
                ' Only param1 and param2 are read in this branch. If the accessor also holds
                ' values in param3 or later while Has2Params is the first flag that is true, those
                ' values never reach Max and have no effect on the result. Which fields count is
                ' decided by the flag, not by which fields happen to be filled.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' param2 is parsed after param1. If param2 fails, param1 has already been
                ' parsed and Max is not called.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' With arguments 3 and 8 this is Max(3, 8), and the worksheet MAX gives 8.
                Dim v = f1.Max(p1, p2)
                ' For Max(3, 8), v is 8. The wrapped 8 replaces whatever accessor.result held
                ' before, so an earlier value is overwritten rather than combined with the new
                ' one.
                accessor.result = DoubleType.Result(v)
                ' Nothing in this method sets resolved back to False. A True written here
                ' therefore stays True on this accessor through any later call in which no branch
                ' matches, so the flag only shows that some call resolved it.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' From here on, each branch adds one parameter to the previous branch's list
                ' and changes nothing else.
                Dim f1 = accessor.prev.result.Obj
                ' In the three-argument branch ParseAccessorParam runs three times, once per raw
                ' param. Each call is given only its own param and cannot see the others.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' p2 is parsed only after p1 has succeeded. Parsing does no comparison; which
                ' value is largest is decided entirely inside Max.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' param3 is the last field read for this count. A value placed in param4 while
                ' Has3Params is the first true flag does not count toward the maximum.
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' p1, p2 and p3 keep their script order as Max's first, second and third
                ' arguments. MAX gives the same answer in any order, but param K must stay
                ' paired with pK so that no argument is lost.
                Dim v = f1.Max(p1, p2, p3)
                ' For arguments 5, 5 and 2, Max returns 5. A largest value that appears twice
                ' still gives that one value, and this 5 is what gets wrapped.
                accessor.result = DoubleType.Result(v)
                ' The flag is written last, after both Max and the wrap have returned. An
                ' exception from DoubleType.Result would therefore leave resolved as it was, and
                ' result too, since the assignment above would not have completed.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Four arguments: param1 through param4 are parsed left to right, then passed
                ' in one call.
                Dim f1 = accessor.prev.result.Obj
                ' With four arguments the branch reads exactly param1 to param4 and passes exactly
                ' p1 to p4. The flag's count, the fields read and the number of Max arguments are
                ' all four.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' p2 is used only as Max's second argument. No other statement in the method reads
                ' it.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' If parsing param3 throws, the values already in p1 and p2 are lost as the
                ' exception leaves the method, and p4 is never computed.
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' param4 is the final field read for this count. param5 and higher are not
                ' consulted, even when they hold values.
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' With arguments 4, 9, 2 and 6, Max returns 9, which is wrapped on the next
                ' line.
                Dim v = f1.Max(p1, p2, p3, p4)
                ' In the 4, 9, 2, 6 example the largest value is in the second position, and
                ' result becomes the wrapped 9.
                accessor.result = DoubleType.Result(v)
                ' This line is reached only when Has1Params, Has2Params and Has3Params were all
                ' false and Has4Params was true.
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Five arguments. A parse failure at any position stops the branch before Max
                ' runs.
                Dim f1 = accessor.prev.result.Obj
                ' Five fields, param1 through param5, are each parsed by their own call. None is
                ' skipped and none is parsed twice.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' p2 depends on param2 alone. If an edit swapped param2 and param3 here, the
                ' maximum would stay the same, but the two parses would run in the other order,
                ' and that order decides which failure is raised first.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' param5 is the last field this branch reads.
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' With arguments -4, -9, -1, -7 and -3, Max returns -1. When every argument is
                ' negative, the answer is the least negative value, not zero.
                Dim v = f1.Max(p1, p2, p3, p4, p5)
                ' result now holds the wrapped -1 for that example.
                accessor.result = DoubleType.Result(v)
                ' After this, control leaves the If chain and goes straight to the shared Return,
                ' which hands back the value just stored.
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six arguments, parsed in order param1 to param6.
                Dim f1 = accessor.prev.result.Obj
                ' The six-argument branch parses from param1 again rather than reusing values from
                ' a lower branch. The If chain lets only one branch run per call, so no earlier
                ' parse exists to reuse.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' param6 completes the six fields, and p6 is the last argument passed to Max.
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' With arguments 0, -2, 0, -5, -1 and -3, Max returns 0. A zero among negatives is
                ' the largest, and two zeros still give a single 0.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6)
                accessor.result = DoubleType.Result(v)
                ' This marks the six-argument call as done. The method then falls through to the
                ' shared Return.
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Seven arguments. The object is read again from prev exactly as in the
                ' branches above.
                Dim f1 = accessor.prev.result.Obj
                ' Seven arguments: param1 to param7 are read here, and param8 onward are left
                ' alone.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' p7 is parsed last. An exception here still leaves Max uncalled, even though six
                ' values are already parsed.
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Max receives p1 to p7 in the positions their names give.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7)
                ' For arguments 1.5, 1.25, 1.75, 1, 0.5, 1.7 and 1.05, v is 1.75. That fractional
                ' value is what gets wrapped, and this method does no rounding of its own.
                accessor.result = DoubleType.Result(v)
                ' The seven-argument path is marked in the same way as the lower counts.
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Eight arguments. Here too, result and resolved are written only after Max
                ' returns.
                Dim f1 = accessor.prev.result.Obj
                ' The eight-argument parse list and the Max call below must both stop at the
                ' eighth entry. Adding a field to one without the other changes how many values
                ' Max receives.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' param8 is the last field read, and p8 becomes Max's final argument.
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' With 10, 20, 30, 40, 50, 60, 70 and 80, Max returns 80. Position does not
                ' matter, so the same answer comes back if 80 is in p1.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8)
                ' result holds the wrapped 80 for that example.
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine arguments, parsed left to right.
                Dim f1 = accessor.prev.result.Obj
                ' Nine arguments. If ParseAccessorParam throws for any of these nine fields, the
                ' exception ends Execute before Max runs.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' param9 is the last field this branch reads.
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' With nine arguments all equal to 3, Max returns 3, because identical inputs give
                ' their shared value.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9)
                accessor.result = DoubleType.Result(v)
                ' The Return below hands back the wrapped 3 just stored.
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Ten arguments. Adding a parameter here means adding it both to the parse
                ' list and to the Max call.
                Dim f1 = accessor.prev.result.Obj
                ' The ten-argument branch reads param1 to param10 and no further.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' p10 is the tenth and last parsed value. It becomes the last argument in the Max
                ' call below.
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' With ten arguments 1 to 10 in any order, Max returns 10.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10)
                ' result receives the wrapped 10 from the example above.
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven arguments, parsed in order param1 to param11.
                Dim f1 = accessor.prev.result.Obj
                ' Eleven arguments. Each of param1 to param11 is parsed by its own call before Max
                ' sees any of them.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' param11 is the final field read, and it goes to Max in the eleventh position.
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' With arguments 1 to 11, except that param6 holds 100, Max returns 100. The
                ' largest value can sit at any position in the list.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11)
                accessor.result = DoubleType.Result(v)
                ' The eleven-argument path ends here, with result holding the wrapped 100 in that
                ' example.
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Twelve arguments, param1 through param12, parsed left to right.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' param12 is the last field this branch reads. param13 and beyond play no part
                ' here.
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve names in order, p1 to p12. An edit that listed p11 twice and left out p12
                ' would still compile, but param12 would drop out of the maximum, so check each
                ' name when changing this line.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12)
                ' The wrapped maximum of the twelve values becomes result.
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen arguments. The same parse, call, wrap and mark sequence applies.
                Dim f1 = accessor.prev.result.Obj
                ' Thirteen fields are read, in order param1 to param13.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' param13 is the last field read for this count.
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' With arguments 2 through 14 in order, Max returns 14, the value in p13.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13)
                accessor.result = DoubleType.Result(v)
                ' The thirteen-argument path then goes to the shared Return.
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Fourteen arguments. Every field from param1 to param14 is parsed, including
                ' those whose values turn out smaller than others, because Max needs all of them
                ' to find the largest.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' param14 is the final field read.
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' With thirteen arguments of -100 and one of 0.1, Max returns 0.1. A single small
                ' positive value beats any number of negatives.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14)
                ' result holds the wrapped 0.1 for that example.
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen arguments, parsed left to right before the single Max call.
                Dim f1 = accessor.prev.result.Obj
                ' The fifteen-argument branch reads param1 to param15.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' param15 is parsed last, so if it fails, fourteen parsed values go unused.
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' If param1 holds 50 and the other fourteen are smaller, Max returns 50. The first
                ' position wins as readily as any other.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15)
                accessor.result = DoubleType.Result(v)
                ' The fifteen-argument call is marked done with the wrapped 50 in place.
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Sixteen arguments, parsed in order param1 to param16.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' param16 is the last field read for this count.
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' With all sixteen arguments equal to 0, Max returns 0.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16)
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Seventeen fields, each parsed by its own call. The flag count, the fields read
                ' and Max's argument count are all seventeen.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' param17 is the final field read.
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' With arguments 1 to 17 in reverse order, so that p1 is 17, Max returns 17.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17)
                accessor.result = DoubleType.Result(v)
                ' The seventeen-argument path ends with resolved True and result holding the
                ' wrapped 17.
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Eighteen arguments. By this branch, seventeen flags have already been tested and
                ' found false.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' param18 is the last field read, and param19 onward are not consulted.
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' With seventeen arguments of 2 and one of 2.5, Max returns 2.5, whichever
                ' position holds it.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18)
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Nineteen arguments, param1 to param19.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' param19 completes the list for this count.
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' With arguments -1 to -19, Max returns -1.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19)
                accessor.result = DoubleType.Result(v)
                ' The nineteen-argument path then reaches the shared Return.
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty arguments. If any parse throws, Max is not called and the accessor is
                ' left as it was.
                Dim f1 = accessor.prev.result.Obj
                ' Twenty fields are read left to right. Twenty ParseAccessorParam calls come
                ' before the one Max call.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' param20 is the final field read for this count.
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' With twenty arguments where p20 is 1000 and the rest are under 1000, Max returns
                ' 1000.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20)
                accessor.result = DoubleType.Result(v)
                ' This marks the twenty-argument path done.
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Twenty-one arguments, with nothing reused from a lower branch.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' param21 is the last field this branch reads.
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' With twenty arguments of 7 and one of 6, Max returns 7. A lone smaller value
                ' changes nothing.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21)
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Twenty-two arguments, param1 through param22.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' param22 is the final field read.
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' With arguments 0.1 up to 2.2 in steps of 0.1, Max returns 2.2, the value in p22.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22)
                accessor.result = DoubleType.Result(v)
                ' The twenty-two-argument call is marked done with its wrapped maximum in result.
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Twenty-three arguments, each field parsed in turn.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' param23 is the last field this branch reads.
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' With twenty-two arguments of -5 and one of -4, Max returns -4.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23)
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Twenty-four arguments, parsed in order.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' param24 is the final field read for this count.
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' With arguments 1 to 24, Max returns 24.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24)
                accessor.result = DoubleType.Result(v)
                ' The Return below hands back the wrapped 24 from that example.
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Twenty-five fields, from param1 to param25.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' param25 is the last field read. param26 onward are ignored in this branch.
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' If p13 holds 99 and every other argument is 1, Max returns 99.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25)
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Twenty-six arguments. This branch is reached only after twenty-five false flags.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' param26 is the final field read for this count.
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' With twenty-six arguments all equal to -0.5, Max returns -0.5.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26)
                accessor.result = DoubleType.Result(v)
                ' The twenty-six-argument call then ends at the shared Return, with result holding
                ' the wrapped -0.5.
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Twenty-seven arguments, parsed param1 to param27.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' param27 is the last field this branch reads.
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' With arguments 1 to 26 followed by 0 in p27, Max returns 26. The last position
                ' holding the smallest value does not affect the answer.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27)
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Twenty-eight arguments, parsed param1 to param28.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' param28 is the final field read.
                Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' With twenty-seven arguments of 3 and one of 30, Max returns 30.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28)
                accessor.result = DoubleType.Result(v)
                ' resolved is set last on the twenty-eight-argument path.
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine arguments.
                Dim f1 = accessor.prev.result.Obj
                ' Twenty-nine arguments. Twenty-eight flags are tested and found false before this
                ' branch runs.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' param29 is the last field read for this count.
                Dim p29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' With arguments -29 to -1, Max returns -1.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29)
                accessor.result = DoubleType.Result(v)
                ' The twenty-nine-argument call is marked done with the wrapped -1 in result.
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' Thirty arguments is the last branch and the highest count this method
                ' handles. A call with thirty-one or more arguments matches no branch, so Max
                ' is never called and resolved is not set here.
                Dim f1 = accessor.prev.result.Obj
                ' This line is reached only when twenty-nine flags were false and Has30Params is
                ' true. The branch then makes thirty ParseAccessorParam calls, more than any other
                ' branch.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim p29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 is the highest-numbered field this method reads in any branch.
                Dim p30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' All thirty parsed values go to Max in script order. For example, if p30 is
                ' the largest, Max returns p30's value.
                Dim v = f1.Max(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30)
                ' The wrapped maximum of all thirty values becomes result and replaces any earlier
                ' value.
                accessor.result = DoubleType.Result(v)
                ' This is the last place the method sets resolved. After End If, only the Return
                ' remains.
                accessor.resolved = True
            End If
            ' The current result is returned whether or not a branch ran. When nothing
            ' matched, this is the value result already held, so the return value alone does
            ' not show whether Max was called; resolved does.
            Return accessor.result
        End Function
    End Class
End Class
