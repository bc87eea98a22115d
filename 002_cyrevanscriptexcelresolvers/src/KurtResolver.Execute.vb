Imports cyrevan.script.common

Partial Public Class KurtResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_kurt
        Inherits common.ElementResolverAction

        ''' <summary>
        ''' Resolves the kurtosis step by calling Kurt on the object the previous step produced,
        ''' with the script arguments in order. resolver, scope and context are never read here.
        ''' All input comes through accessor, and the outcome is written back onto accessor as
        ''' well as returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' The arity tests run in ascending order from one to thirty, and only the first
            ' true one runs its branch. Each branch passes exactly as many arguments as it
            ' parsed, so Kurt never receives fillers for unused slots. Thirty is the most this
            ' chain handles.
            If accessor.Has1Params
                ' The declarators of one Dim are evaluated in order, so lhs is read before any
                ' parameter is parsed. If accessor.prev is Nothing, this fails ahead of all
                ' parsing.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' lhs comes only from accessor.prev.result.Obj, so Kurt is bound when the call
                ' runs, not when this compiles. If that object has no Kurt member, or Kurt
                ' rejects the arguments, the exception leaves this method before result or
                ' resolved is touched.
                Dim value = lhs.Kurt(rhs1)
                ' The raw return of Kurt is never stored. Only the DoubleType wrapping of it
                ' reaches accessor.result, and the same holds in every branch below.
                accessor.result = DoubleType.Result(value)
                ' resolved is set only after result has been assigned. If DoubleType.Result
                ' throws, the step therefore stays unresolved instead of being marked resolved
                ' with a stale result.
                accessor.resolved = True

            ElseIf accessor.Has2Params
                ' Two arguments: param1 is parsed before param2. The parse order decides which
                ' bad argument raises first, since nothing here catches a failure.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                ' Both parsed values go to Kurt in declaration order. Dropping one here would
                ' compute over a single argument while the script supplied two.
                Dim value = lhs.Kurt(rhs1, rhs2)
                ' The two-argument result replaces whatever accessor.result held before. A result
                ' left by an earlier step, or by an earlier run of this action on the same
                ' accessor, is overwritten and never combined with the new one.
                accessor.result = DoubleType.Result(value)
                ' Because resolved is set after the assignment above, a caller that sees it True
                ' and reads accessor.result gets the wrapped Kurt value from this same call, not
                ' one left over from an earlier call.
                accessor.resolved = True

            ElseIf accessor.Has3Params
                ' Three arguments: the three parsed values and the three passed to Kurt below
                ' must stay the same set. A name left out of the call is parsed but silently
                ' ignored.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3)

                ' Arguments map by position: rhs1 fills the first parameter of Kurt, rhs2 the
                ' second and rhs3 the third. Swapping two names here would still compile but would
                ' feed the script arguments to Kurt in a different order.
                Dim value = lhs.Kurt(rhs1, rhs2, rhs3)
                ' value holds the late-bound return of Kurt, so its runtime type is whatever Kurt
                ' produced. DoubleType.Result receives it without any cast in between, and
                ' whatever conversion it needs happens inside that call.
                accessor.result = DoubleType.Result(value)
                ' This method only ever writes True to resolved, never False. If an earlier call
                ' left it True, a later call that throws before this line keeps that True together
                ' with the earlier result.
                accessor.resolved = True

            ElseIf accessor.Has4Params
                ' Four arguments: param1 to param4 are parsed, and param5 onward is not read
                ' even if set.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4)

                ' Worked number: if the four arguments parse to 1, 2, 3 and 4, the sample
                ' kurtosis is -1.2. The deviations from the mean of 2.5 are ±0.5 and ±1.5, and
                ' the data are flatter than a normal distribution.
                Dim value = lhs.Kurt(rhs1, rhs2, rhs3, rhs4)
                ' A four-argument script reaches this branch only after Has1Params, Has2Params and
                ' Has3Params have each tested false. That makes three failed tests plus this one
                ' before any parsing starts.
                accessor.result = DoubleType.Result(value)
                ' resolved is set inside each branch rather than once after End If. The
                ' fall-through path, where no test matches, therefore leaves resolved untouched
                ' instead of marking a step with no handled arity as done.
                accessor.resolved = True

            ElseIf accessor.Has5Params
                ' Five arguments, param1 to param5. A parse failure on any of them stops the
                ' step before Kurt is called.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5)

                ' Five values are passed here. If param3 fails to parse, rhs1 and rhs2 have
                ' already been computed and are simply dropped, the exception leaves through the
                ' Dim above, and this call never runs.
                Dim value = lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5)
                ' value is declared inside this branch's own block, like every branch's value. No
                ' value computed for a different argument count can reach this assignment.
                accessor.result = DoubleType.Result(value)
                ' The result write and the flag write sit next to each other with nothing in
                ' between. No other code in this method runs between result being set and resolved
                ' being set.
                accessor.resolved = True

            ElseIf accessor.Has6Params
                ' Six arguments: every rhs declared here must reappear in the Kurt call, in
                ' the same order.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6)

                ' The argument count of this call is fixed in the source for this branch. Kurt is
                ' therefore always invoked here with exactly six positional values, even if some
                ' of the parsed values turn out to be Nothing.
                Dim value = lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6)
                ' The Return at the end of the method reads accessor.result again. What this call
                ' returns is therefore whatever that member yields after this assignment, not a
                ' separately kept copy of value.
                accessor.result = DoubleType.Result(value)
                ' Once this line runs, control skips every remaining ElseIf and goes straight to
                ' the Return after End If. An If/ElseIf chain runs at most one branch body per
                ' call.
                accessor.resolved = True

            ElseIf accessor.Has7Params
                ' Seven arguments, parsed param1 first and param7 last.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7)

                ' The call wraps with an explicit line continuation. rhs7 on the next line is
                ' still the seventh argument of this call.
                Dim value = lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, _
                                     rhs7)
                ' Apart from how many values go to Kurt, this line is the same in every branch.
                ' Any change to how results are wrapped must be repeated in all thirty branches,
                ' or some argument counts will store results differently.
                accessor.result = DoubleType.Result(value)
                ' The same holds for the flag. Each of the thirty branches sets resolved on its
                ' own line, so a change to how success is recorded has to be made in every one of
                ' them.
                accessor.resolved = True

            ElseIf accessor.Has8Params
                ' Eight arguments: param9 to param30 are never read on this path.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8)

                ' Eight values, in order. The first line carries rhs1 to rhs6 and ends with an
                ' explicit underscore continuation, and the second line adds rhs7 and rhs8, for
                ' eight positional arguments.
                Dim value = lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, _
                                     rhs7, rhs8)
                ' On this path these calls run in order before the flag below is set: one read of
                ' accessor.prev.result.Obj, eight parse calls, one Kurt call and this one
                ' DoubleType.Result call.
                accessor.result = DoubleType.Result(value)
                ' This line is reached only if the lhs read, all eight parses, the Kurt call and
                ' the wrap above have returned without throwing. A failure in any of them skips
                ' it.
                accessor.resolved = True

            ElseIf accessor.Has9Params
                ' Nine arguments. Parsing stops at the first one that throws, so the later
                ' ones are never evaluated.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9)

                ' Nine arguments, with rhs1 to rhs6 on the first line and rhs7 to rhs9 on the
                ' continuation. Counting 6 + 3 = 9 across both lines is the quickest way to check
                ' that the call matches the nine parses above.
                Dim value = lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, _
                                     rhs7, rhs8, rhs9)
                ' Nothing between the Kurt call and this line inspects value. A Nothing or
                ' otherwise unexpected return from Kurt is handed to DoubleType.Result as it is,
                ' and how that case turns out depends on DoubleType.Result.
                accessor.result = DoubleType.Result(value)
                ' Once nine arguments have been handled, the later tests such as Has10Params are
                ' not evaluated during this call.
                accessor.resolved = True

            ElseIf accessor.Has10Params
                ' Ten arguments, param1 to param10, each parsed once.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10)

                ' From here on the call relies on implicit continuation after "=" and after
                ' each comma. A line ending without a comma would end the argument list early
                ' and fail to compile.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10)
                ' The longer the argument list, the more tests run first. Ten arguments mean
                ' Has1Params through Has9Params test false before this branch, and a
                ' thirty-argument script passes through twenty-nine failed tests.
                accessor.result = DoubleType.Result(value)
                ' The parsed values exist only as locals of this branch and go out of scope when
                ' it ends. The wrapped result on accessor is the only thing from this ten-argument
                ' computation that persists.
                accessor.resolved = True

            ElseIf accessor.Has11Params
                ' Eleven arguments. The branch differs from the ten-argument one only in
                ' param11 and rhs11, which must appear in both places.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11)

                ' Eleven arguments: seven names on the first line and four, rhs8 to rhs11, on the
                ' second. Counting 7 + 4 = 11 line by line confirms the call matches the eleven
                ' parses above.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11)
                ' As in every branch, result is written once per call. No partial or placeholder
                ' value is stored before Kurt returns, so a failure leaves no half-finished result
                ' behind.
                accessor.result = DoubleType.Result(value)
                ' With eleven arguments, param12 and later are never parsed. A malformed value in
                ' one of those slots therefore cannot make this branch throw.
                accessor.resolved = True

            ElseIf accessor.Has12Params
                ' Twelve arguments are parsed in order, and none is reused across branches
                ' because each branch declares its own locals.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12)

                ' Twelve values: seven on the first line of the call and five on the second. If an
                ' argument is ever added, its parse line has to be added above at the same
                ' position in the sequence.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12)
                ' The result is replaced for the twelve-argument case. Any result that accessor
                ' held on entry is no longer the one the final Return reads.
                accessor.result = DoubleType.Result(value)
                ' This is the only point on the twelve-argument path where resolved changes.
                accessor.resolved = True

            ElseIf accessor.Has13Params
                ' Thirteen arguments. Parsing happens before the call, so Kurt sees only
                ' already-parsed values.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13)

                ' Thirteen arguments: seven on the first line and six on the continuation, 7 + 6 =
                ' 13. rhs13 closes the list and matches accessor.param13, the last parameter
                ' parsed above.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13)
                ' A thirteen-argument script causes thirteen ParseAccessorParam calls and exactly
                ' one Kurt call before this wrap. Nothing is retried when any of them fails.
                accessor.result = DoubleType.Result(value)
                ' The thirteen-argument branch ends here, and control goes straight to the Return.
                accessor.resolved = True

            ElseIf accessor.Has14Params
                ' Fourteen arguments: param15 to param30 stay unread.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14)

                ' rhs14 is on the last line of the call. Removing that line would pass
                ' thirteen values for a fourteen-argument script.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14)
                ' The result of the fourteen-argument call is wrapped and stored. On this path
                ' DoubleType.Result runs once, and only if Kurt returned normally.
                accessor.result = DoubleType.Result(value)
                ' This flag is reached only if all fourteen parses, the Kurt call and the wrap
                ' returned.
                accessor.resolved = True

            ElseIf accessor.Has15Params
                ' Fifteen arguments, parsed param1 through param15 in sequence.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15)

                ' Fifteen arguments over three lines: 7 + 6 + 2 = 15. rhs15 is the last name and
                ' matches param15, the last parse above.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15)
                ' The inputs to the fifteen-argument call are only accessor.prev.result.Obj and
                ' the fifteen parsed params. No other member of accessor feeds into the result
                ' stored here.
                accessor.result = DoubleType.Result(value)
                ' This marks the fifteen-argument step resolved. Has16Params is never tested once
                ' this branch has run.
                accessor.resolved = True

            ElseIf accessor.Has16Params
                ' Sixteen arguments. The declared count and the passed count must both be
                ' sixteen.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16)

                ' Sixteen names across three lines, 7 + 6 + 3. Sixteen tests are evaluated on this
                ' path, fifteen false and then Has16Params true, before the first parse begins.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16)
                ' The sixteen-argument result is stored. DoubleType.Result sees the raw Kurt
                ' return whatever its type, since no cast is applied between the call and this
                ' line.
                accessor.result = DoubleType.Result(value)
                ' The sixteen-argument step is marked resolved.
                accessor.resolved = True

            ElseIf accessor.Has17Params
                ' Seventeen arguments. A failure while parsing param17 still discards the
                ' sixteen values already parsed, since nothing is stored until after Kurt
                ' returns.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17)

                ' Seventeen arguments across three lines, 7 + 6 + 4 = 17, ending with rhs17, the
                ' parsed value of param17.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17)
                ' The wrapped value for seventeen arguments replaces the previous result.
                accessor.result = DoubleType.Result(value)
                ' After this line nothing else in the method changes accessor before the Return
                ' reads its result.
                accessor.resolved = True

            ElseIf accessor.Has18Params
                ' Eighteen arguments, with the same order rule: param1 first, param18 last.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18)

                ' Eighteen arguments: the third line lists the five names rhs14 to rhs18, after
                ' seven on the first line and six on the second, for 7 + 6 + 5 = 18.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18)
                ' Eighteen arguments mean eighteen parses, then Kurt, then this wrap. If parse
                ' number ten throws, the remaining eight parses are never attempted and this line
                ' is skipped.
                accessor.result = DoubleType.Result(value)
                ' The eighteen-argument step is marked resolved.
                accessor.resolved = True

            ElseIf accessor.Has19Params
                ' Nineteen arguments: rhs19 must appear on the final line of the call below.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18), _
                    rhs19 = ScriptUtils.ParseAccessorParam(accessor.param19)

                ' The four lines of this call hold 7 + 6 + 5 + 1 = 19 names, which matches the
                ' nineteen parses above one for one.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18,
                                 rhs19)
                ' The nineteen-argument result goes into the same slot every branch uses.
                ' accessor.result is the only output member, with no separate field per argument
                ' count.
                accessor.result = DoubleType.Result(value)
                ' The nineteen-argument step is marked resolved.
                accessor.resolved = True

            ElseIf accessor.Has20Params
                ' Twenty arguments. Everything past param20 is ignored on this path.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18), _
                    rhs19 = ScriptUtils.ParseAccessorParam(accessor.param19), _
                    rhs20 = ScriptUtils.ParseAccessorParam(accessor.param20)

                ' Twenty arguments across four lines, 7 + 6 + 5 + 2 = 20, with rhs19 and rhs20 on
                ' the fourth line.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18,
                                 rhs19, rhs20)
                ' The twenty-argument result is wrapped exactly the way the one-argument result
                ' is, so accessor.result alone does not show which argument count produced it.
                accessor.result = DoubleType.Result(value)
                ' The twenty-argument step is marked resolved.
                accessor.resolved = True

            ElseIf accessor.Has21Params
                ' Twenty-one arguments, each parsed before the late-bound call is made.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18), _
                    rhs19 = ScriptUtils.ParseAccessorParam(accessor.param19), _
                    rhs20 = ScriptUtils.ParseAccessorParam(accessor.param20), _
                    rhs21 = ScriptUtils.ParseAccessorParam(accessor.param21)

                ' Twenty-one arguments across four lines, 7 + 6 + 5 + 3 = 21, with the last line
                ' listing rhs19 to rhs21.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18,
                                 rhs19, rhs20, rhs21)
                ' This wraps and stores the twenty-one-argument outcome. If DoubleType.Result
                ' throws, the assignment never completes and accessor.result keeps its value from
                ' entry.
                accessor.result = DoubleType.Result(value)
                ' The twenty-one-argument step is marked resolved.
                accessor.resolved = True

            ElseIf accessor.Has22Params
                ' Twenty-two arguments. The locals are scoped to this branch, so their names
                ' can repeat those in other branches without clashing.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18), _
                    rhs19 = ScriptUtils.ParseAccessorParam(accessor.param19), _
                    rhs20 = ScriptUtils.ParseAccessorParam(accessor.param20), _
                    rhs21 = ScriptUtils.ParseAccessorParam(accessor.param21), _
                    rhs22 = ScriptUtils.ParseAccessorParam(accessor.param22)

                ' Twenty-two arguments across four lines, 7 + 6 + 5 + 4 = 22. rhs22 is the last
                ' name on the fourth line.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18,
                                 rhs19, rhs20, rhs21, rhs22)
                ' By this line twenty-two ParseAccessorParam calls and one Kurt call have all
                ' completed, and their outcome is stored here.
                accessor.result = DoubleType.Result(value)
                ' The twenty-two-argument step is marked resolved.
                accessor.resolved = True

            ElseIf accessor.Has23Params
                ' Twenty-three arguments: the parse list and the call list must match one to
                ' one.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18), _
                    rhs19 = ScriptUtils.ParseAccessorParam(accessor.param19), _
                    rhs20 = ScriptUtils.ParseAccessorParam(accessor.param20), _
                    rhs21 = ScriptUtils.ParseAccessorParam(accessor.param21), _
                    rhs22 = ScriptUtils.ParseAccessorParam(accessor.param22), _
                    rhs23 = ScriptUtils.ParseAccessorParam(accessor.param23)

                ' Twenty-three arguments across four lines, 7 + 6 + 5 + 5 = 23, with the fourth
                ' line running from rhs19 to rhs23.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18,
                                 rhs19, rhs20, rhs21, rhs22, rhs23)
                ' The wrapped twenty-three-argument result is stored.
                accessor.result = DoubleType.Result(value)
                ' The flag is set. A script with twenty-three arguments never reaches the
                ' Has24Params test.
                accessor.resolved = True

            ElseIf accessor.Has24Params
                ' Twenty-four arguments, param1 to param24 in order.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18), _
                    rhs19 = ScriptUtils.ParseAccessorParam(accessor.param19), _
                    rhs20 = ScriptUtils.ParseAccessorParam(accessor.param20), _
                    rhs21 = ScriptUtils.ParseAccessorParam(accessor.param21), _
                    rhs22 = ScriptUtils.ParseAccessorParam(accessor.param22), _
                    rhs23 = ScriptUtils.ParseAccessorParam(accessor.param23), _
                    rhs24 = ScriptUtils.ParseAccessorParam(accessor.param24)

                ' Twenty-four arguments across four lines, 7 + 6 + 5 + 6 = 24, with rhs24 last on
                ' the fourth line.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18,
                                 rhs19, rhs20, rhs21, rhs22, rhs23, rhs24)
                ' The result for twenty-four arguments is stored and replaces any earlier value on
                ' accessor.
                accessor.result = DoubleType.Result(value)
                ' The twenty-four-argument step is marked resolved.
                accessor.resolved = True

            ElseIf accessor.Has25Params
                ' Twenty-five arguments. rhs25 sits alone on the last line of the call and is
                ' easy to lose when editing.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18), _
                    rhs19 = ScriptUtils.ParseAccessorParam(accessor.param19), _
                    rhs20 = ScriptUtils.ParseAccessorParam(accessor.param20), _
                    rhs21 = ScriptUtils.ParseAccessorParam(accessor.param21), _
                    rhs22 = ScriptUtils.ParseAccessorParam(accessor.param22), _
                    rhs23 = ScriptUtils.ParseAccessorParam(accessor.param23), _
                    rhs24 = ScriptUtils.ParseAccessorParam(accessor.param24), _
                    rhs25 = ScriptUtils.ParseAccessorParam(accessor.param25)

                ' Twenty-five arguments over five lines, 7 + 6 + 5 + 6 + 1 = 25, which must match
                ' the twenty-five parses above.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18,
                                 rhs19, rhs20, rhs21, rhs22, rhs23, rhs24,
                                 rhs25)
                ' The twenty-five-argument outcome is wrapped and stored. A failure in any of the
                ' twenty-five parses would have left this line unreached.
                accessor.result = DoubleType.Result(value)
                ' The twenty-five-argument step is marked resolved.
                accessor.resolved = True

            ElseIf accessor.Has26Params
                ' Twenty-six arguments. Only param27 to param30 go unread here.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18), _
                    rhs19 = ScriptUtils.ParseAccessorParam(accessor.param19), _
                    rhs20 = ScriptUtils.ParseAccessorParam(accessor.param20), _
                    rhs21 = ScriptUtils.ParseAccessorParam(accessor.param21), _
                    rhs22 = ScriptUtils.ParseAccessorParam(accessor.param22), _
                    rhs23 = ScriptUtils.ParseAccessorParam(accessor.param23), _
                    rhs24 = ScriptUtils.ParseAccessorParam(accessor.param24), _
                    rhs25 = ScriptUtils.ParseAccessorParam(accessor.param25), _
                    rhs26 = ScriptUtils.ParseAccessorParam(accessor.param26)

                ' Twenty-six arguments over five lines, 7 + 6 + 5 + 6 + 2 = 26, with rhs25 and
                ' rhs26 on the fifth line.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18,
                                 rhs19, rhs20, rhs21, rhs22, rhs23, rhs24,
                                 rhs25, rhs26)
                ' The wrapped twenty-six-argument result is stored.
                accessor.result = DoubleType.Result(value)
                ' The twenty-six-argument step is marked resolved. By now twenty-five tests have
                ' returned false and one has returned true.
                accessor.resolved = True

            ElseIf accessor.Has27Params
                ' Twenty-seven arguments, parsed in ascending order.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18), _
                    rhs19 = ScriptUtils.ParseAccessorParam(accessor.param19), _
                    rhs20 = ScriptUtils.ParseAccessorParam(accessor.param20), _
                    rhs21 = ScriptUtils.ParseAccessorParam(accessor.param21), _
                    rhs22 = ScriptUtils.ParseAccessorParam(accessor.param22), _
                    rhs23 = ScriptUtils.ParseAccessorParam(accessor.param23), _
                    rhs24 = ScriptUtils.ParseAccessorParam(accessor.param24), _
                    rhs25 = ScriptUtils.ParseAccessorParam(accessor.param25), _
                    rhs26 = ScriptUtils.ParseAccessorParam(accessor.param26), _
                    rhs27 = ScriptUtils.ParseAccessorParam(accessor.param27)

                ' Twenty-seven arguments over five lines, 7 + 6 + 5 + 6 + 3 = 27.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18,
                                 rhs19, rhs20, rhs21, rhs22, rhs23, rhs24,
                                 rhs25, rhs26, rhs27)
                ' The wrapped twenty-seven-argument result is stored.
                accessor.result = DoubleType.Result(value)
                ' The twenty-seven-argument step is marked resolved. Has28Params and the tests
                ' after it are skipped.
                accessor.resolved = True

            ElseIf accessor.Has28Params
                ' Twenty-eight arguments. A thrown parse leaves result and resolved exactly as
                ' they were on entry.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18), _
                    rhs19 = ScriptUtils.ParseAccessorParam(accessor.param19), _
                    rhs20 = ScriptUtils.ParseAccessorParam(accessor.param20), _
                    rhs21 = ScriptUtils.ParseAccessorParam(accessor.param21), _
                    rhs22 = ScriptUtils.ParseAccessorParam(accessor.param22), _
                    rhs23 = ScriptUtils.ParseAccessorParam(accessor.param23), _
                    rhs24 = ScriptUtils.ParseAccessorParam(accessor.param24), _
                    rhs25 = ScriptUtils.ParseAccessorParam(accessor.param25), _
                    rhs26 = ScriptUtils.ParseAccessorParam(accessor.param26), _
                    rhs27 = ScriptUtils.ParseAccessorParam(accessor.param27), _
                    rhs28 = ScriptUtils.ParseAccessorParam(accessor.param28)

                ' Twenty-eight arguments over five lines, 7 + 6 + 5 + 6 + 4 = 28, with the fifth
                ' line ending at rhs28.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18,
                                 rhs19, rhs20, rhs21, rhs22, rhs23, rhs24,
                                 rhs25, rhs26, rhs27, rhs28)
                ' By this line twenty-eight parses and one Kurt call have succeeded. The wrap here
                ' is the last call that can throw before resolved is set.
                accessor.result = DoubleType.Result(value)
                ' The twenty-eight-argument step is marked resolved.
                accessor.resolved = True

            ElseIf accessor.Has29Params
                ' Twenty-nine arguments: one short of the largest branch.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18), _
                    rhs19 = ScriptUtils.ParseAccessorParam(accessor.param19), _
                    rhs20 = ScriptUtils.ParseAccessorParam(accessor.param20), _
                    rhs21 = ScriptUtils.ParseAccessorParam(accessor.param21), _
                    rhs22 = ScriptUtils.ParseAccessorParam(accessor.param22), _
                    rhs23 = ScriptUtils.ParseAccessorParam(accessor.param23), _
                    rhs24 = ScriptUtils.ParseAccessorParam(accessor.param24), _
                    rhs25 = ScriptUtils.ParseAccessorParam(accessor.param25), _
                    rhs26 = ScriptUtils.ParseAccessorParam(accessor.param26), _
                    rhs27 = ScriptUtils.ParseAccessorParam(accessor.param27), _
                    rhs28 = ScriptUtils.ParseAccessorParam(accessor.param28), _
                    rhs29 = ScriptUtils.ParseAccessorParam(accessor.param29)

                ' Twenty-nine arguments over five lines, 7 + 6 + 5 + 6 + 5 = 29, with rhs29 the
                ' parsed value of param29.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18,
                                 rhs19, rhs20, rhs21, rhs22, rhs23, rhs24,
                                 rhs25, rhs26, rhs27, rhs28, rhs29)
                ' The twenty-nine-argument result is stored.
                accessor.result = DoubleType.Result(value)
                ' The twenty-nine-argument step is marked resolved. Only param30 was left unread.
                accessor.resolved = True

            ElseIf accessor.Has30Params
                ' Thirty arguments is the last case. No param31 exists to read, so more
                ' arguments than this fall through to the unchanged return below.
                Dim lhs = accessor.prev.result.Obj, _
                    rhs1 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    rhs2 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    rhs3 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    rhs4 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    rhs5 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    rhs6 = ScriptUtils.ParseAccessorParam(accessor.param6), _
                    rhs7 = ScriptUtils.ParseAccessorParam(accessor.param7), _
                    rhs8 = ScriptUtils.ParseAccessorParam(accessor.param8), _
                    rhs9 = ScriptUtils.ParseAccessorParam(accessor.param9), _
                    rhs10 = ScriptUtils.ParseAccessorParam(accessor.param10), _
                    rhs11 = ScriptUtils.ParseAccessorParam(accessor.param11), _
                    rhs12 = ScriptUtils.ParseAccessorParam(accessor.param12), _
                    rhs13 = ScriptUtils.ParseAccessorParam(accessor.param13), _
                    rhs14 = ScriptUtils.ParseAccessorParam(accessor.param14), _
                    rhs15 = ScriptUtils.ParseAccessorParam(accessor.param15), _
                    rhs16 = ScriptUtils.ParseAccessorParam(accessor.param16), _
                    rhs17 = ScriptUtils.ParseAccessorParam(accessor.param17), _
                    rhs18 = ScriptUtils.ParseAccessorParam(accessor.param18), _
                    rhs19 = ScriptUtils.ParseAccessorParam(accessor.param19), _
                    rhs20 = ScriptUtils.ParseAccessorParam(accessor.param20), _
                    rhs21 = ScriptUtils.ParseAccessorParam(accessor.param21), _
                    rhs22 = ScriptUtils.ParseAccessorParam(accessor.param22), _
                    rhs23 = ScriptUtils.ParseAccessorParam(accessor.param23), _
                    rhs24 = ScriptUtils.ParseAccessorParam(accessor.param24), _
                    rhs25 = ScriptUtils.ParseAccessorParam(accessor.param25), _
                    rhs26 = ScriptUtils.ParseAccessorParam(accessor.param26), _
                    rhs27 = ScriptUtils.ParseAccessorParam(accessor.param27), _
                    rhs28 = ScriptUtils.ParseAccessorParam(accessor.param28), _
                    rhs29 = ScriptUtils.ParseAccessorParam(accessor.param29), _
                    rhs30 = ScriptUtils.ParseAccessorParam(accessor.param30)

                ' All thirty parsed values are passed in order. This is the longest argument
                ' list the method ever hands to Kurt.
                Dim value =
                        lhs.Kurt(rhs1, rhs2, rhs3, rhs4, rhs5, rhs6, rhs7,
                                 rhs8, rhs9, rhs10, rhs11, rhs12, rhs13,
                                 rhs14, rhs15, rhs16, rhs17, rhs18,
                                 rhs19, rhs20, rhs21, rhs22, rhs23, rhs24,
                                 rhs25, rhs26, rhs27, rhs28, rhs29, rhs30)
                ' This stores the result for the thirty-argument case. The call above lists 7 + 6
                ' + 5 + 6 + 6 = 30 names, one for each parse.
                accessor.result = DoubleType.Result(value)
                ' The thirty-argument step is marked resolved. This is the last write to resolved
                ' in the method, and the code after End If only reads accessor.
                accessor.resolved = True
            End If

            ' If no HasNParams test matches, as with zero arguments or more than thirty, no
            ' branch runs. result is then returned as it stood on entry, resolved keeps its
            ' old value, and no error is raised here.
            Return accessor.result
        End Function
    End Class

End Class
