Imports cyrevan.script.common
Imports UIAOffice
Partial Public Class MedianResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_median
        Inherits ElementResolverAction
        ''' <summary>
        ''' Runs the spreadsheet median for a script call with 1 to 30 arguments. Each argument
        ''' count has its own branch, so the branch for count N parses exactly param1 to paramN
        ''' and passes exactly N values to Median, with nothing passed for the unused slots. A
        ''' call with no arguments, or with more than 30, matches no branch. In that case
        ''' resolved is not touched and the method returns whatever accessor.result already
        ''' held.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The branches are tested from 1 upward and only the first match runs. If several
            ' HasNParams flags could be true at once, the smallest count wins.
            If accessor.Has1Params Then
                ' The call target is the object produced by the previous step in the chain.
                ' accessor.prev and its result are read without a check, so a preceding step
                ' must already have produced a result before this action runs.
                Dim prev0 = accessor.prev.result.Obj
                ' All arguments are parsed, in order, before Median is called. If parsing any
                ' one of them throws, Median is never called and both result and resolved keep
                ' their earlier values.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Median takes the middle value of the sorted arguments. For example, 4, 1, 9
                ' gives 4.
                Dim res0 = prev0.Median(param1)
                ' The raw return value is wrapped as a DoubleType result. This is what the
                ' Return below hands back, and what a following step reads through its prev.
                accessor.result = DoubleType.Result(res0)
                ' resolved is set only after result has been assigned, so an accessor marked
                ' resolved here always carries the value from this call. If Median or the
                ' wrapping throws, resolved keeps its earlier value.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' Every branch from here on repeats the same steps with one more argument. A
                ' change to how the previous result is read, how arguments are parsed or how
                ' the result is stored must be made in all 30 branches. Otherwise a call will
                ' behave differently depending on how many arguments it has.
                Dim prev0 = accessor.prev.result.Obj
                ' param1 is parsed before param2, and parsing stops at the first exception. If
                ' both arguments would fail, the error comes from param1 and accessor.param2 is
                ' never read, so a script sees a failure for its first bad argument only.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Median sorts its values before choosing, so the order of the two arguments makes
                ' no difference: 4 then 1 and 1 then 4 both give 2.5. Which slot a value lands in
                ' only records which accessor field it came from.
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' With an even count the two middle values are averaged. For example, 1 and 4
                ' give 2.5, and 1, 2, 3, 4 also give 2.5.
                Dim res0 = prev0.Median(param1, param2)
                ' This assignment replaces whatever accessor.result held before, whether an
                ' earlier step or an earlier run of this same action left it there. The new median
                ' is not combined with the old value in any way.
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' prev0 and the paramN locals are declared inside this ElseIf block, so each
                ' branch has its own copies. Nothing one branch computes is visible to another,
                ' and the same names can be reused from branch to branch without clashing.
                Dim prev0 = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' The third argument adds one more value to the sort. Passing the same script
                ' value in two slots counts it twice: 5, 5, 9 gives 5, while 5 and 9 alone give 7.
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Three values give the one in the middle after sorting. For example, 7, 2, 5
                ' sorts to 2, 5, 7 and gives 5. Equal values count separately, so 2, 2, 9 gives 2
                ' rather than anything between 2 and 9.
                Dim res0 = prev0.Median(param1, param2, param3)
                accessor.result = DoubleType.Result(res0)
                ' A three-argument call ends its work here. The remaining ElseIf conditions are
                ' not evaluated for it, so Has4Params and every later flag are never read when
                ' this branch runs.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Like every branch, this one reads the call target at its start rather than once
                ' before the If. A call that matches no branch therefore never touches
                ' accessor.prev at all, and cannot fail on it.
                Dim prev0 = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' param4 is the last argument read in this branch. Values held in accessor.param5
                ' and above, if there are any, are not parsed and never reach Median, so they have
                ' no effect on a four-argument result.
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Four values give the mean of the second and third smallest. For example, 10, 1,
                ' 3, 8 sorts to 1, 3, 8, 10 and gives (3 + 8) / 2 = 5.5. That is a value none of
                ' the four arguments holds, so the result need not be one of the inputs.
                Dim res0 = prev0.Median(param1, param2, param3, param4)
                ' A median that comes out whole, such as 3 from 1, 3, 3, 9 where (3 + 3) / 2 = 3,
                ' goes through DoubleType.Result exactly as a fractional one like 5.5 does. The
                ' wrapping step does not depend on the value.
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim prev0 = accessor.prev.result.Obj
                ' Each ParseAccessorParam call receives only its own accessor field. No parsed
                ' value is passed into the next call, so each argument is converted on its own and
                ' the result of one cannot change how another is read.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five values give the third smallest. Zero sorts like any other number and
                ' negatives sort below it: -4, 9, 2, -1, 6 sorts to -4, -1, 2, 6, 9 and gives 2.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' If accessor.prev is Nothing, or its result is, reading .result.Obj throws before
                ' any argument is parsed. In that case no ParseAccessorParam call is made and this
                ' method changes nothing on the accessor.
                Dim prev0 = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six values give the mean of the third and fourth smallest. For example, 1, 2, 3,
                ' 4, 5, 100 gives (3 + 4) / 2 = 3.5. The 100 affects the result only through its
                ' place in the order, not through its size, so replacing it with 6 gives the same
                ' 3.5.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim prev0 = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' param7 is parsed after the six before it. If it throws, the values already
                ' parsed for param1 to param6 are dropped when the exception leaves the block.
                ' Median is not called with a shorter list in their place.
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' For an odd count N the result is the value at sorted position (N + 1) / 2. With
                ' seven values that is position 4: 5, 1, 4, 2, 7, 3, 6 sorts to 1 through 7 and
                ' gives 4.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' The object read here is only the target of the call. It is never passed as an
                ' argument, so it takes none of the eight value slots and does not count toward
                ' the median.
                Dim prev0 = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' For an even count N the result is the mean of the values at sorted positions N /
                ' 2 and N / 2 + 1. With eight values those are positions 4 and 5, so 1 to 8 gives
                ' (4 + 5) / 2 = 4.5. The same rule yields 2.5 for the two-argument branch.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' A nine-argument call reaches this branch only after Has1Params through
                ' Has8Params have each been tested and found false. A true flag earlier in the
                ' chain would have taken the call there instead.
                Dim prev0 = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Nine values give sorted position 5. When five or more of the nine are equal,
                ' position 5 always holds that value: 3, 3, 3, 3, 3, 1, 50, 60, 70 sorts to 1, 3,
                ' 3, 3, 3, 3, 50, 60, 70 and gives 3, however large the others are.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = DoubleType.Result(res0)
                ' The value wrapped here is whatever Median returned for the nine arguments. This
                ' method does no rounding or conversion before DoubleType.Result receives it.
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                Dim prev0 = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' param10 is the tenth and last argument read. The fields run param1 to param10 in
                ' the same order as Median's slots, so slot k receives the value parsed from
                ' accessor.paramk and each field reaches Median exactly once.
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten values give the mean of sorted positions 5 and 6. For example, 2, 4, 6, 8,
                ' 10, 12, 14, 16, 18, 20 gives (10 + 12) / 2 = 11.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' The call target is read afresh on every run of Execute. If the preceding step
                ' holds a different object the next time this action runs, the median is taken
                ' against that new object and nothing from the earlier run is reused.
                Dim prev0 = accessor.prev.result.Obj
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
                ' If parsing param11 throws, the exception leaves Execute at this point. This
                ' method catches nothing, so the caller of Execute receives it directly, with
                ' result and resolved as they were before the call.
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Eleven values give sorted position 6, the value with five below it and five
                ' above it. For example, 0 to 10 gives 5.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                ' The twelve parsed values are each used once, as arguments to the single Median
                ' call below. None is read again after Median returns or stored on the accessor.
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve values give the mean of sorted positions 6 and 7. For example, 1 to 12
                ' gives (6 + 7) / 2 = 6.5. When positions 6 and 7 hold the same value, the mean is
                ' that value: 1, 1, 1, 1, 1, 5, 5, 9, 9, 9, 9, 9 gives 5.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' This branch runs only when Has1Params to Has12Params are all false and
                ' Has13Params is true. Once one of these has matched, the chain never tests a
                ' later flag.
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Thirteen values give sorted position 7. For example, 13 down to 1 sorts to 1 to
                ' 13 and gives 7, the same as passing them in rising order.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' The number of ParseAccessorParam calls in a branch equals its count, here
                ' fourteen. Keeping that equal to the number of values passed to Median keeps
                ' every parsed field in the median.
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Fourteen values give the mean of sorted positions 7 and 8. For example, 1 to 14
                ' gives (7 + 8) / 2 = 7.5.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' For a fifteen-argument call, none of the fourteen earlier branch bodies has run
                ' any statement when this one starts. Only their conditions were tested, so no
                ' earlier parse or Median call has happened for this call.
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Fifteen values give sorted position 8, with seven values on each side. For
                ' example, 10, 20, 30 and so on up to 150 gives 80.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Median receives each parsed value exactly as ParseAccessorParam returned it.
                ' This method does no conversion, rounding or range check on the arguments between
                ' parsing and the call.
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Sixteen values give the mean of sorted positions 8 and 9. For example, 1 to 16
                ' gives (8 + 9) / 2 = 8.5.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Seventeen fields are read here, from accessor.param1 to accessor.param17, with
                ' none skipped. A gap in that numbering would leave one script argument out of the
                ' median while the branch still stood for seventeen.
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Seventeen values give sorted position 9. For example, 1 to 17 gives 9, and
                ' raising the 17 to 1000 still gives 9, since only the order of the values decides
                ' which one is chosen.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Eighteen values give the mean of sorted positions 9 and 10. For example, 1 to 18
                ' gives (9 + 10) / 2 = 9.5.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18)
                ' The same DoubleType.Result wrapper appears in every branch. A following step
                ' that reads this result through its prev gets the same kind of value whether the
                ' script passed one argument or eighteen.
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Nineteen values give sorted position 10. For example, ten zeros together with 1
                ' to 9 sort to ten zeros followed by 1 to 9. Position 10 holds the last zero, so
                ' the result is 0.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' param20 fills the twentieth slot. The order of slots does not change the median,
                ' but each field must reach Median exactly once: passing param19 twice in place of
                ' param20 would count one value twice and drop another.
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Twenty values give the mean of sorted positions 10 and 11. For example, 1 to 20
                ' gives (10 + 11) / 2 = 10.5.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Twenty-one values give sorted position 11, with ten below and ten above. For
                ' example, -10 to 10 gives 0, since negative and positive values sort together in
                ' one order.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Twenty-two values give the mean of sorted positions 11 and 12. For example, 1 to
                ' 22 gives (11 + 12) / 2 = 11.5.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Twenty-three values give sorted position 12. For example, 1 to 23 gives 12.
                ' Making the two largest 1000 and 2000 in place of 22 and 23 leaves the result at
                ' 12.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Twenty-four values give the mean of sorted positions 12 and 13. For example, 1
                ' to 24 gives (12 + 13) / 2 = 12.5. Raising only the largest value leaves this
                ' result unchanged, but raising the 12 to 13 gives (13 + 13) / 2 = 13.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five parses run back to back with nothing between them. By the time
                ' Median is called, each of accessor.param1 to accessor.param25 has been read
                ' exactly once.
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Twenty-five values give sorted position 13. For example, 1 to 25 gives 13, and
                ' so does 25 down to 1.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Twenty-six values give the mean of sorted positions 13 and 14. For example, 1 to
                ' 26 gives (13 + 14) / 2 = 13.5.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Twenty-seven values give sorted position 14. For example, 1 to 27 gives 14.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim param28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Twenty-eight values give the mean of sorted positions 14 and 15. For example, 1
                ' to 28 gives (14 + 15) / 2 = 14.5.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28)
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                Dim prev0 = accessor.prev.result.Obj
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim param28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim param29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Twenty-nine values give sorted position 15. For example, 1 to 29 gives 15. When
                ' fifteen or more of the twenty-nine are equal, position 15 always holds that
                ' value.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29)
                ' After this wrap the accessor holds the median of twenty-nine values. Return
                ' passes that same result object back to the caller of Execute.
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' Thirty is the largest count handled here. A script that passes more
                ' arguments has no branch and gets no median.
                Dim prev0 = accessor.prev.result.Obj
                ' Thirty parses run in this branch, the most of any, in the order param1 to
                ' param30. A failure at any one of them stops the rest, and Median is not called.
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
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim param28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim param29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 is the highest field that any branch of this method reads. No accessor
                ' field beyond it is parsed in any case.
                Dim param30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' Thirty values give the mean of sorted positions 15 and 16. For example, 1 to 30
                ' gives (15 + 16) / 2 = 15.5.
                Dim res0 = prev0.Median(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29, param30)
                ' For a thirty-argument call, this is the value that the final Return hands back,
                ' as in each shorter branch.
                accessor.result = DoubleType.Result(res0)
                accessor.resolved = True
            End If
            ' Every path reaches this line. After a matched branch it returns the wrapped
            ' median. Otherwise it returns the accessor's earlier result, and this method has
            ' not set resolved.
            Return accessor.result
        End Function
    End Class
End Class
