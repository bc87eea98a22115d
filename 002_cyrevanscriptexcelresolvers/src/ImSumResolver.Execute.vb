Imports cyrevan.script.common
Imports cyrevan.script.excel.addins

Partial Public Class ImSumResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_imsum
        Inherits ElementResolverAction
        ''' <summary>
        ''' Runs ImSum on the object left by the previous accessor step with one to thirty
        ''' script arguments, and stores the sum on the accessor as text. Zero arguments, or
        ''' more than thirty, match no branch: nothing is called, result and resolved stay as
        ''' they were, and the existing result is returned. resolver, scope and context are not
        ''' read here.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' These tests are chained with ElseIf, so only the first one that is true runs. If
            ' more than one could be true at once, the smaller count listed earlier would win
            ' and the later arguments would be dropped without notice, so reordering the tests
            ' can change behavior.
            If accessor.Has1Params Then
                ' obj is typed Object, so every member access on it below is late-bound and
                ' this file needs Option Strict Off. The target is read before any argument is
                ' parsed, so if the previous step left nothing usable here, the failure comes
                ' before ScriptUtils.ParseAccessorParam is ever called.
                Dim obj As Object = accessor.prev.result.Obj
                ' ScriptUtils.ParseAccessorParam converts each raw parameter before the call.
                ' The call is late-bound, so the run-time type of the object it returns, not a
                ' declared type, decides how the value reaches ImSum.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' ImSum is looked up by name when this line runs. A misspelling, or a target
                ' without that member, fails only at run time, never at compile time. Exactly
                ' one argument is sent, and any further optional parameters of ImSum are left
                ' out rather than passed as empty values.
                Dim val As Object = obj.ImSum(param1)
                ' result holds the text from CStr, not the object the call returned, so later
                ' steps see a string. CStr formats numeric values with the current culture. If
                ' the call or the conversion throws, the exception leaves Execute here, and
                ' neither result nor resolved is changed.
                accessor.result = StringType.Result(CStr(val))
                ' resolved is set only after result has been assigned, so a true flag always
                ' comes with a result stored by this call. Keep this order when editing these
                ' lines.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' Same steps as the one-argument branch. Each branch keeps its own
                ' fixed-length call because a late-bound call takes its argument count from
                ' the call site. Merging the branches into one call with Nothing in the unused
                ' slots would send those slots as values instead of leaving them out.
                Dim obj As Object = accessor.prev.result.Obj
                ' Each parameter goes through the same static helper in its own call, and nothing
                ' in Execute caches a parsed value. If the same raw text appears in two slots, it
                ' is parsed twice, once for each slot, and both parsed values are passed to ImSum.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Parameters are parsed in order. If parsing param2 throws, param1 has already
                ' been parsed, but ImSum is never called and the accessor is left unchanged.
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' For example, passing "3+4i" and "1-2i" asks for their complex sum, "4+2i",
                ' which is then stored as text. Arguments always go in positionally, param1
                ' first.
                Dim val As Object = obj.ImSum(param1, param2)
                ' The new string replaces whatever result the accessor carried into Execute,
                ' including one left by an earlier run of this action on the same accessor. The
                ' earlier result is not combined with the new one, and this method does not keep
                ' it anywhere.
                accessor.result = StringType.Result(CStr(val))
                ' Nothing in Execute ever sets resolved to False. A flag left True by an earlier
                ' call stays True through a later call that matches no branch, so the flag alone
                ' cannot tell a caller whether this particular call produced the result.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' From here on, each branch adds one more parsed parameter and one more
                ' argument to the call; nothing else differs. A change to how the target is
                ' read, how the result is stored or when resolved is set must be made in all
                ' thirty branches to keep them consistent.
                Dim obj As Object = accessor.prev.result.Obj
                ' The param locals are declared inside their own ElseIf block. Every branch can
                ' therefore reuse the names param1, param2 and so on without clashing, and a value
                ' parsed in one branch is never visible in another.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Slot numbers must line up: paramK is read from accessor.paramK and passed in
                ' position K. A line copied from a neighbour and left pointing at the wrong slot
                ' still compiles and runs, but it passes one input twice and leaves another out of
                ' the sum without any error.
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Worked example with three arguments: "1+i", "2" and "3-4i" have real parts 1, 2
                ' and 3 and imaginary parts 1, 0 and -4. ImSum is therefore asked for real part 6
                ' and imaginary part -3, and the text of that value is what result ends up
                ' holding.
                Dim val As Object = obj.ImSum(param1, param2, param3)
                ' CStr is applied to whatever the late-bound call returns, with no check of its
                ' type first. This line accepts a string return and a numeric return alike, and a
                ' return value that CStr cannot convert makes the conversion throw at this point.
                accessor.result = StringType.Result(CStr(val))
                ' Because resolved is set in the last statement of the branch, an exception from
                ' parsing, from the call or from CStr leaves resolved with the value it had on
                ' entry. The locals built so far are simply discarded.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' obj is read inside each branch, not once before the If chain. When no HasN test
                ' matches, accessor.prev is never touched, so an absent previous result cannot
                ' raise an error on that path.
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' All four values are parsed before ImSum is called. If parsing param4 throws, the
                ' work already done on param1 through param3 is lost and the call is never made.
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' For example, "1", "2i", "-1" and "-2i" cancel in pairs. The real parts give 1 +
                ' 0 - 1 + 0 = 0 and the imaginary parts give 0 + 2 + 0 - 2 = 0, so the sum is zero
                ' and the text of that zero is stored.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4)
                accessor.result = StringType.Result(CStr(val))
                ' After this assignment the branch is done. The ElseIf structure skips every
                ' remaining test, so the five-argument and later tests are never evaluated once
                ' this branch has run.
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' This action only reads from the previous step through accessor.prev and writes
                ' only to the current accessor. The earlier step's stored result is unchanged
                ' after Execute returns.
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' A quick check for this branch: five copies of "1+i" should give real part 5 and
                ' imaginary part 5. If one slot were left out of the call, the stored text would
                ' show 4 and 4 instead.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' The six-argument branch is reached only after the tests for one through five
                ' arguments have all been false. The tests are tried in order, so a
                ' thirty-argument script passes through twenty-nine failed tests before its branch
                ' runs.
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six slots holding "1" through "6" add to 21 with no imaginary part, because 6
                ' times 7 divided by 2 is 21. If param6 were missing from this call, the result
                ' would read 15.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' accessor.param7 is read only in the branches for seven or more arguments. A
                ' script with fewer arguments never causes this method to read that slot.
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Seven copies of "i" add to real part 0 and imaginary part 7. An imaginary part
                ' of 6 or 8 would mean a slot was dropped from this call or passed twice.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Every branch does its steps in the same order: the target first, then the
                ' parameters from 1 upward. Any side effect of ParseAccessorParam therefore
                ' happens in slot order, however many arguments the script supplied.
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' With "1" through "8", the real parts add to 36. If param7 were passed twice and
                ' param8 not at all, the sum would drop by one to 35, which is how a slot mix-up
                ' shows in a test.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' obj is declared As Object, so the binder works only from the run-time type of
                ' the object when it looks up ImSum below. Whatever static type prev.result.Obj
                ' has plays no part in that lookup.
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Nine arguments alternating "1" and "-1", starting with "1", add to 1, because
                ' five positive values outweigh four negative ones. A branch that dropped its last
                ' slot would yield 0 instead.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' param10 is the first two-digit slot. From here on, a plain text search for
                ' param1 also matches param10 through param19, so an edit meant for one slot
                ' should match the whole name.
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten values of "2-i" add to real part 20 and imaginary part -10, each slot
                ' contributing 2 and -1.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' If the target exposes more than one ImSum member, the late binder chooses among
                ' them at run time. It goes by the number and run-time types of the arguments, so
                ' what ParseAccessorParam returns for each slot can change which member is
                ' reached.
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Eleven arguments, with param1 set to "11" and param2 through param11 set to
                ' "-1", add to 1. Leaving out the last slot would give 2, so a wrong count shows
                ' up directly in the stored text.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' The twelve locals of this branch last only until the branch finishes. None of
                ' them is stored on the accessor; only the converted sum is kept.
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve values of "0.5i" add to imaginary part 6 and real part 0, each slot
                ' adding one half to the imaginary part.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' This branch does no per-slot check of its own. Whatever ParseAccessorParam
                ' returns for accessor.param13 is passed straight on to ImSum in position
                ' thirteen.
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Thirteen values "1" through "13" add to 91, since 13 times 14 divided by 2 is
                ' 91. Any shortfall points to a slot missing from this call.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Fourteen values "1" through "14" add to 105, because 14 times 15 divided by 2 is
                ' 105. The same formula, n times n plus one over two, gives the expected total for
                ' any branch tested with consecutive whole numbers.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' The HasN test and the paramN lines must agree. The fifteen-argument test leads
                ' here, so exactly param1 through param15 are read, and any slot beyond fifteen is
                ' ignored by this branch.
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Fifteen copies of "1+i" give real part 15 and imaginary part 15. Because
                ' addition does not depend on order, two locals swapped in this call would still
                ' give the same sum, so a swap cannot be seen in the result. Only dropped or
                ' repeated slots show up.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Sixteen arguments alternating "i" and "-i" add to zero, as eight pairs each
                ' cancel. A leftover i or -i would show that a slot was dropped or duplicated.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Seventeen copies of "3" add to 51, since 17 times 3 is 51.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Eighteen values "1" through "18" add to 171, from 18 times 19 divided by 2.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Nineteen copies of "-1+2i" give real part -19 and imaginary part 38.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' param20 is also matched by a text search for param2, just as param10 through
                ' param19 match param1. Renaming or moving slots here needs whole-name edits.
                Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Twenty arguments alternating "1" and "i", starting with "1", supply ten real
                ' units and ten imaginary units, so the sum has real part 10 and imaginary part
                ' 10.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Twenty-one copies of "1" add to 21, and with no imaginary part in any input, the
                ' sum has imaginary part 0.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Twenty-two values alternating "2" and "-2i" give eleven of each, so the real
                ' part is 22 and the imaginary part is -22.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Twenty-three copies of "1-i" give real part 23 and imaginary part -23.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Twenty-four values "1" through "24" add to 300, from 24 times 25 divided by 2.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Twenty-five copies of "4" add to 100, since 25 times 4 is 100.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Twenty-six copies of "0.5" add to 13, each slot adding one half to the real
                ' part.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Twenty-seven values "1" through "27" add to 378, from 27 times 28 divided by 2.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Twenty-eight arguments alternating "1+i" and "-1-i" cancel in fourteen pairs, so
                ' the sum is zero.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                Dim obj As Object = accessor.prev.result.Obj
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
                ' Twenty-nine copies of "i" give imaginary part 29 and real part 0. An imaginary
                ' part of 28 would mean a slot was left out of this call.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29)
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' This is the widest branch: thirty arguments, param1 through param30. A
                ' script that supplies thirty-one or more matches no test above, so ImSum is
                ' not called and the result already on the accessor is returned unchanged.
                Dim obj As Object = accessor.prev.result.Obj
                ' The thirty slots are read in strict ascending order. A parse failure at any slot
                ' stops the branch before the later slots are read, and the accessor is left as it
                ' was on entry.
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
                ' param30 is the highest slot this method reads. No higher slot is referenced
                ' anywhere in Execute, so accessor.param30 is the upper limit of what a script can
                ' pass through this action.
                Dim param30 As Object = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' All thirty parsed values are passed positionally, in order. Taking more
                ' arguments would need another HasNParams test and another branch built the
                ' same way as this one.
                Dim val As Object = obj.ImSum(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29, param30)
                ' Even with thirty inputs, only one value is stored. ImSum folds all of them into
                ' a single sum before CStr turns it into text, and the individual parsed arguments
                ' are not kept on the accessor.
                accessor.result = StringType.Result(CStr(val))
                ' Setting resolved closes this branch. Control then leaves the If chain and
                ' reaches the shared Return, the same exit used when no branch matched.
                accessor.resolved = True
            End If
            ' This value is returned whether or not a branch ran. When no test matched, it is
            ' whatever result held on entry. Only a branch that completed has stored a fresh
            ' result and set resolved in this call.
            Return accessor.result
        End Function
    End Class
End Class
