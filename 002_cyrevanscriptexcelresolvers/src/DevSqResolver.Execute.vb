Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice


Partial Public Class DevSqResolver
    Inherits AbstractExcelResolver
    Partial Public Class action_worksheetfunction_devsq
        Inherits ElementResolverAction

        ''' <summary>
        ''' Runs the spreadsheet's sum-of-squared-deviations function on the object produced by the
        ''' previous accessor in the chain, with between one and thirty parsed arguments. The arms
        ''' below differ only in how many arguments they read and pass on. The first HasNParams test
        ''' that holds picks the arm, so if more than one test could be true at once, the lower
        ''' count wins. When no arm matches, nothing is called, accessor.resolved keeps its earlier
        ''' value, and whatever accessor.result already held is returned unchanged.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each count has its own arm, so the late-bound call carries exactly as many arguments
            ' as the script gave. An absent slot is never passed on, not even as Nothing. An arm
            ' must read param1 up to its own count and no further, and list the same names in the
            ' same order in its call.
            If accessor.Has1Params Then
                ' The target is the object held by the previous accessor's result. If
                ' accessor.prev or its result is Nothing, this line throws a
                ' NullReferenceException before any argument is parsed. Every arm reads the target
                ' first, so a missing target is reported ahead of any argument that fails to
                ' parse.
                Dim thisObj As Object = accessor.prev.result.Obj
                ' Parsing turns each accessor parameter into a value that can be handed to the
                ' spreadsheet call. The parameters are parsed left to right. If one throws, DevSq
                ' is never called, and neither accessor.result nor accessor.resolved changes.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' thisObj is typed Object, so DevSq is bound at run time. This compiles only with
                ' Option Strict Off. Nothing at compile time checks that the member exists or
                ' takes this many arguments, so a wrong target or arity shows up only as a
                ' run-time exception here. A Nothing target also throws at this call. Worked
                ' example of the value asked for: for 4, 5, 8 and 7 the mean is 6, the deviations
                ' are -2, -1, 2 and 1, the squares are 4, 1, 4 and 1, and the result is their sum,
                ' 10.
                Dim result As Object = thisObj.DevSq(param1)
                ' The late-bound call returns a plain Object. DoubleType.Result wraps it before it
                ' is stored, so later accessors read a number from accessor.result rather than
                ' this local.
                accessor.result = DoubleType.Result(result)
                ' Set only after accessor.result has been assigned, so a resolved accessor never
                ' still holds the value from before this call. If DevSq or DoubleType.Result
                ' throws, this line is not reached, and resolved keeps whatever it held before.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' Two arguments. The steps and failure rules match the one-argument arm: target
                ' first, then each parameter in order, then one call.
                Dim thisObj As Object = accessor.prev.result.Obj
                ' ParseAccessorParam is given only the one field, with no index, count or
                ' neighbouring field, so accessor.param1 is parsed here exactly as in every other
                ' arm. Whatever it returns goes into the call below with no type check or
                ' conversion in this method.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' A parsed value of Nothing is not filtered out. It still fills the second slot of
                ' the call, which is not the same as the slot being absent. Only the HasNParams
                ' test decides how many slots are filled. The parsed values themselves never do.
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                ' The slots are filled by position. Because binding is late, nothing at compile
                ' time catches a name listed twice or one left out of this list.
                Dim result As Object = thisObj.DevSq(param1, param2)
                ' Worked example with two single numbers, 3 and 7: the mean is 5, the deviations
                ' are -2 and 2, both squares are 4, and the sum of squared deviations is 8. That 8
                ' comes back from the late-bound call as a plain Object, and this line wraps it
                ' before storing it.
                accessor.result = DoubleType.Result(result)
                ' The flag is assigned, not toggled. Running Execute again on the same accessor
                ' keeps it True and replaces accessor.result with the newer value. The earlier
                ' value is not kept anywhere in this method.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' Three arguments. A parse failure on param3 discards the values already parsed
                ' for param1 and param2, and no call is made.
                Dim thisObj As Object = accessor.prev.result.Obj
                ' The locals are created fresh each time Execute runs, and nothing is cached on
                ' the accessor. A second run therefore parses accessor.param1 again rather than
                ' reusing the value from the first run.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' param2 is parsed whether or not param1 came back as Nothing. No arm inspects a
                ' parsed value before moving on to the next field.
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Fields after accessor.param3 stay unread in this arm, whatever they hold.
                ' Leftover content in accessor.param4 or later has no effect on what this arm
                ' passes or stores.
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

                ' The argument list here must name param1 to param3, each once and in order, to
                ' match the three values parsed above.
                Dim result As Object = thisObj.DevSq(param1, param2, param3)
                ' Worked example with single numbers 2, 4 and 9: the mean is 5, the deviations are
                ' -3, -1 and 4, their squares are 9, 1 and 16, and the sum asked for is 26.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Four arguments. The target is read before any parsing, the same as in every
                ' other arm.
                Dim thisObj As Object = accessor.prev.result.Obj
                ' The four fields are parsed into four separate locals rather than into an array.
                ' This lets the call below name each value in its own slot, and there is no loop
                ' that could stop early or run past the count.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

                ' As in the other arms, the arity of this late-bound call is fixed by the arm
                ' rather than by any count carried on the accessor.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4)
                ' Shifting every value by the same amount leaves the result alone. 4, 5, 8 and 7
                ' give 10. Adding 10 to each gives 14, 15, 18 and 17, which moves the mean from 6
                ' to 16 but keeps every deviation, so the result stays 10. Only the spread around
                ' the mean counts, not where the values sit.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Five arguments. Has5Params is read only after Has1Params through Has4Params have
                ' each come back False. Each ElseIf block is its own scope in Visual Basic, which
                ' is why every arm can declare thisObj, the param locals and result again under
                ' the same names.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' accessor.param5 is read only in this arm and in the longer arms after it. The
                ' four shorter arms never touch it.
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)

                ' Worked example with single numbers 1, 2, 3, 4 and 5: the mean is 3, the
                ' deviations run from -2 to 2, the squares are 4, 1, 0, 1 and 4, and the result is
                ' 10. A value equal to the mean adds nothing to the sum.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5)
                ' DoubleType.Result receives the raw return of DevSq. There is no conversion or
                ' check in this method between the call and the wrapping. If the call returned
                ' Nothing, that is what gets wrapped, and what is then stored is decided inside
                ' DoubleType.Result.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six arguments. Each parameter is read from the accessor field with the same
                ' number, so param6 comes only from accessor.param6.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)

                ' The result goes through the same DoubleType.Result wrapping as every other arm,
                ' so the stored type does not depend on how many arguments were given.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6)
                ' Worked example: six equal values, say six 5s, have a mean of 5 and every
                ' deviation 0, so the result is 0. A stored 0 means no spread, not that the call
                ' was skipped. A skipped call leaves accessor.result untouched instead.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Seven arguments. This arm is the six-argument arm with accessor.param7 added
                ' once to the parse lines and once to the end of the call.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)

                ' Worked example: six 0s and one 7 have a mean of 1. The six deviations of -1 add
                ' 6, and the deviation of 6 adds 36, so the result is 42. A single value far from
                ' the rest can supply most of the sum.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Eight arguments. The target is read inside each arm, and no code runs before the
                ' first test. So an accessor that matches no arm never touches accessor.prev, and
                ' a missing previous accessor throws only when some arm has been chosen.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)

                ' Worked example with single numbers 1 to 8: the mean is 4.5 and the deviations
                ' are ±3.5, ±2.5, ±1.5 and ±0.5. Their squares, 12.25, 6.25, 2.25 and 0.25, each
                ' occur twice, giving 2 × 21 = 42. A mean that is not a whole number still gives a
                ' whole result here.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine arguments. Has9Params is the ninth test in the chain, so eight tests have
                ' already failed before this arm runs.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)

                ' Worked example with single numbers 1 to 9: the mean is 5, the deviations run
                ' from -4 to 4, and the squares 16, 9, 4, 1, 0, 1, 4, 9 and 16 add up to 60.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Ten arguments. From here on the arms grow by one parse line and one call slot
                ' each. An edit to one arm has to be repeated in all thirty to keep them alike.
                Dim thisObj As Object = accessor.prev.result.Obj
                ' No parsed value is passed into the next ParseAccessorParam call, so the ten
                ' parses do not feed one another. As far as this method shows, their order decides
                ' only which failure surfaces first.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)

                ' A mismatch between the number of parsed values and the number listed here still
                ' compiles. It only fails, or passes the wrong values, when this arm runs.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                ' Worked example with single numbers 1 to 10: the mean is 5.5, and the squared
                ' deviations on each side are 20.25, 12.25, 6.25, 2.25 and 0.25, giving 2 × 41.25
                ' = 82.5. For n consecutive integers the sum is n(n² − 1)/12, and 10 × 99 / 12
                ' gives the same 82.5.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven arguments. Seen from the caller, this arm differs from the ten-argument
                ' arm only by reading accessor.param11 and filling an eleventh slot.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)

                ' Worked example: ten 0s and one 11 have a mean of 1. The ten deviations of -1 add
                ' 10, and the deviation of 10 adds 100, so the result is 110.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve arguments. Every local here is declared As Object, so this method does no
                ' numeric conversion of its own. Any conversion of the parsed values happens in
                ' ParseAccessorParam or in the target member.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Nothing here checks accessor.param12 before parsing it. If Has12Params is True
                ' but the field holds nothing usable, ParseAccessorParam alone decides the
                ' outcome, and the call below runs only if it returns.
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)

                ' Scaling works as a square. Doubling every value doubles each deviation and
                ' multiplies each square by 4. 1, 2, 3, 4, 5 and seven 3s have a mean of 3 and
                ' give 4 + 1 + 0 + 1 + 4 = 10. Doubled, 2, 4, 6, 8, 10 and seven 6s have a mean of
                ' 6 and give 40.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen arguments. As in the shorter arms, no call is made unless every one of
                ' the thirteen parses without throwing.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)

                ' The whole list is handed over in one late-bound call. The spreadsheet receives
                ' all thirteen values together, not one at a time.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13)
                ' Worked example: the thirteen values 0 to 12 have a mean of 6. By n(n² − 1)/12
                ' with n = 13, the result is 13 × 168 / 12 = 182.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen arguments. The target read and the parse lines keep the same order as
                ' in the thirteen-argument arm, with accessor.param14 parsed last.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)

                ' Worked example: seven 0s and seven 2s have a mean of 1, so all fourteen
                ' deviations are ±1 and the result is 14. When values split evenly around the
                ' mean, the sum is the count times the square of half the gap.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen arguments. An accessor with fifteen parameters reaches this arm only
                ' after fourteen HasNParams reads have come back False.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)

                ' Worked example: fourteen 1s and one 16 add to 30, so the mean is 2. The fourteen
                ' deviations of -1 add 14, and the deviation of 14 adds 196, so the result is 210.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen arguments. The order of reading is still target first, then param1 to
                ' param16.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)

                ' resolved is set only after this call and the wrapping that follows it both
                ' succeed. A failure here leaves the accessor as it was.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16)
                ' The wrapped value replaces accessor.result outright. Nothing here combines it
                ' with what the field held before.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen arguments. Each arm is entered with fresh locals, so nothing parsed
                ' for a different count on an earlier run can leak into this call.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)

                ' Worked example: the seventeen values 0 to 16 have a mean of 8. By n(n² − 1)/12
                ' with n = 17, the result is 17 × 288 / 12 = 408.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen arguments. This arm reads accessor.param1 to accessor.param18, and
                ' hands each of those fields to ParseAccessorParam exactly once.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)

                ' Worked example: nine 1s and nine 5s have a mean of 3. Every deviation is ±2 with
                ' a square of 4, so the result is 18 × 4 = 72.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen arguments. accessor.prev is read once for the whole arm, not once per
                ' argument, because the target is held in thisObj until the call.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)

                ' Worked example: the nineteen values 0 to 18 have a mean of 9. By n(n² − 1)/12
                ' with n = 19, the result is 19 × 360 / 12 = 570.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty arguments. Each local is used only in this arm's call and is dropped when
                ' the arm ends.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)

                ' The twenty values are passed in the same order they were parsed. Position in
                ' this list is the only link between a parsed value and its slot.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20)
                ' Worked example: the twenty values 1 to 20 have a mean of 10.5. By n(n² − 1)/12
                ' with n = 20, the result is 20 × 399 / 12 = 665, and that number is wrapped and
                ' stored here.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one arguments. The chain still runs its tests from the top, so
                ' Has21Params is the twenty-first test read on this path.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)

                ' Worked example: twenty 0s and one 21 have a mean of 1. The twenty deviations of
                ' -1 add 20, and the deviation of 20 adds 400, so the result is 420.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two arguments. The previous accessor is only read here, never written, so
                ' this arm leaves accessor.prev and its result as they were.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)

                ' Worked example: eleven 0s and eleven 4s have a mean of 2. Each of the twenty-two
                ' deviations is ±2, so the result is 22 × 4 = 88.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three arguments. The pattern matches the twenty-two-argument arm, plus
                ' accessor.param23 parsed last and passed last.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)

                ' Worked example: the twenty-three values 0 to 22 have a mean of 11. By n(n² −
                ' 1)/12 with n = 23, the result is 23 × 528 / 12 = 1012.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four arguments. The steps are the same as in the one-argument arm, with
                ' more parse lines.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)

                ' An exception from the spreadsheet call propagates out of Execute.
                ' accessor.result keeps its earlier value, because the assignment below never
                ' runs.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24)
                ' Worked example: the twenty-four values 1 to 24 have a mean of 12.5. By n(n² −
                ' 1)/12 with n = 24, the result is 24 × 575 / 12 = 1150, and that is the number
                ' wrapped and stored here.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five arguments. Reaching this arm takes twenty-four failed tests, and the
                ' target is still read before any of the twenty-five parses.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)

                ' Worked example: twenty-four 0s and one 25 have a mean of 1. The twenty-four
                ' deviations of -1 add 24, and the deviation of 24 adds 576, so the result is 600.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six arguments. As in every arm, none of the parsed values is checked
                ' against the others, so duplicate values across slots are passed on as separate
                ' arguments.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)

                ' Worked example: thirteen 0s and thirteen 10s have a mean of 5. Every deviation
                ' is ±5 with a square of 25, so the result is 26 × 25 = 650.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven arguments. This is the twenty-six-argument arm with
                ' accessor.param27 added at the end of both the parse lines and the call.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim param27 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)

                ' Worked example: the twenty-seven values 0 to 26 have a mean of 13. By n(n² −
                ' 1)/12 with n = 27, the result is 27 × 728 / 12 = 1638.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight arguments. Only the two remaining arms after this one handle more.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim param27 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim param28 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)

                ' Listing param28 twice or skipping a slot would still compile. The late-bound
                ' call checks nothing until it runs.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28)
                ' Worked example: the twenty-eight values 1 to 28 have a mean of 14.5. By n(n² −
                ' 1)/12 with n = 28, the result is 28 × 783 / 12 = 1827, and that is the number
                ' wrapped and stored by this line.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine arguments. This arm is reached only when every test for one to
                ' twenty-eight arguments has failed.
                Dim thisObj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim param27 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim param28 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim param29 As Object = ScriptUtils.ParseAccessorParam(accessor.param29)

                ' Worked example: twenty-eight 0s and one 29 have a mean of 1. The twenty-eight
                ' deviations of -1 add 28, and the deviation of 28 adds 784, so the result is 812.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' Thirty arguments, the highest count handled here. An accessor that matches none
                ' of the thirty tests falls through to End If without a call.
                Dim thisObj As Object = accessor.prev.result.Obj
                ' The thirty parse calls below run only after the target has been read, so for the
                ' longest accessor a missing previous result still fails before any of its thirty
                ' fields is parsed.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim param27 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim param28 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim param29 As Object = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' accessor.param30 is the last parameter field read. No arm reads any field past
                ' it.
                Dim param30 As Object = ScriptUtils.ParseAccessorParam(accessor.param30)

                ' This is the longest call in the ladder. It must name param1 to param30 in order,
                ' the same rule every shorter arm follows.
                Dim result As Object = thisObj.DevSq(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29, param30)
                ' Worked example: fifteen 0s and fifteen 2s have a mean of 1 and every deviation
                ' ±1, giving 30. The thirty values 0 to 29 give 30 × 899 / 12 = 2247.5 by n(n² −
                ' 1)/12.
                accessor.result = DoubleType.Result(result)
                ' As in every arm, resolved becomes True only after a new number has been stored
                ' in accessor.result.
                accessor.resolved = True
            End If

            ' Returned on every path, including when no arm ran, so the return value alone does
            ' not show whether DevSq was called. A resolved flag that was already True before this
            ' call is also returned unchanged, so it cannot tell the caller that either.
            Return accessor.result
        End Function
    End Class
End Class
