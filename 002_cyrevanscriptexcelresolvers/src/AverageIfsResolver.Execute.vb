Imports cyrevan.script.common
Imports System.ComponentModel.Composition


Partial Public Class AverageIfsResolver
    Inherits AbstractExcelResolver


    Partial Public Class action_worksheetfunction_averageifs
        Inherits ElementResolverAction

        ''' <summary>
        ''' Runs the spreadsheet average-if-several-conditions function on the object that the
        ''' previous accessor step resolved, and stores the wrapped result on this accessor.
        ''' Only counts from 3 to 29 are handled. Any other count leaves accessor.result and
        ''' accessor.resolved as they were, and that earlier result is what gets returned. Each
        ''' branch passes param1 through paramN to the call in exactly that order. An even count
        ''' is sent as N/2 criteria pairs; an odd count is sent as (N-1)/2 pairs followed by one
        ''' trailing value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The checks run from 3 upward and only the first one that is true runs its
            ' branch. If more than one HasNParams could be true for the same accessor, the
            ' lowest count would win, so keep the ascending order when adding or moving
            ' branches.
            If accessor.Has3Params Then
                ' Three parameters: one pair (param1, param2) and the trailing param3. The
                ' target object is read before any parameter is parsed, so a missing
                ' accessor.prev or prev.result fails here, before any ParseAccessorParam call
                ' is made.
                Dim embedded As Object = accessor.prev.result.Obj
                ' The parses run strictly in param order, so if ParseAccessorParam throws on
                ' param1, param2 and param3 are never parsed and the accessor keeps the result and
                ' resolved values it had on entry. Each parsed value lives in a local scoped to
                ' this If block. That block scope is why every ElseIf below can declare the same
                ' names again without a clash.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' param2 sits beside param1 as the first pair. Under the rule that pair k takes
                ' param(2k-1) and param(2k), k = 1 gives param1 and param2. Nothing here checks
                ' that the two parsed values belong together. They only occupy adjacent argument
                ' slots in the late-bound call.
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' This is the trailing value of an odd count. The call binds arguments purely
                ' by position, so the local name has no effect on which argument it fills;
                ' param3 goes third.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' embedded is typed Object, so this call is resolved at run time. If the
                ' object has no AverageIfs member accepting this many arguments, the call
                ' throws. There is no handler here, so any exception from the call leaves
                ' accessor.result and accessor.resolved unchanged.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Average_range)
                ' The raw late-bound return is wrapped by DoubleType.Result before it is
                ' stored. The same wrapped value is what Execute returns.
                accessor.result = DoubleType.Result(result)
                ' This is set only after result has been assigned, so resolved is never true
                ' while result still holds an earlier value from this step. If
                ' DoubleType.Result throws, resolved stays as it was.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Four parameters: two pairs, (param1, param2) and (param3, param4), with no
                ' trailing value. This is the smallest even count and follows the same
                ' read-parse-call-store order as every other branch.
                Dim embedded As Object = accessor.prev.result.Obj
                ' This branch runs only when Has3Params was false, because an ElseIf condition is
                ' tested only after every earlier condition has failed. The first pair again comes
                ' from param1 and param2, so the first two argument slots hold the same fields as
                ' in the three-parameter branch.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Pair 2 starts here: k = 2 gives param(2·2-1) = param3 and param(2·2) = param4.
                ' In the three-parameter branch, param3 was the trailing value passed last. The
                ' same accessor field therefore plays a different role depending on the total
                ' count.
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Once this parse returns, all four values exist in locals. A throw from any of
                ' the four parses ends the branch before the late-bound call. The target object is
                ' then never invoked with a partial argument list, and the accessor is left as it
                ' was.
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Exactly four arguments are passed in parameter order. Adding or dropping one
                ' here changes which pair each later value lands in.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2)
                ' The accessor keeps the wrapped value, not the raw Object returned by AverageIfs.
                ' The raw local goes out of scope at the end of this block. A caller that reads
                ' accessor.result after Execute returns gets the same object that Execute itself
                ' returned.
                accessor.result = DoubleType.Result(result)
                ' Setting resolved is the last write of the branch. On any path that throws before
                ' this line, resolved keeps whatever value the accessor carried into Execute. So
                ' if it was already True on entry, it is still True after a throw.
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Five parameters: two pairs from param1 to param4, plus the trailing param5.
                ' Example: 5 = 2 × 2 + 1.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Has3Params and Has4Params were both false to get here. With five parameters,
                ' ParseAccessorParam is called exactly five times. The late-bound call also
                ' receives five arguments, one per parsed value, with no value reused or skipped.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' param3 opens the second pair here exactly as it does in the four-parameter
                ' branch. The first four params are split into pairs the same way in both
                ' branches. Only param5 is extra in this one.
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' param4 closes pair 2, since k = 2 gives param3 and param4. If this parse throws,
                ' param5 is never parsed and AverageIfs is never called.
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' param5 is the trailing value and is passed last, after both pairs.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' The argument list is the four-parameter list with Average_range appended in slot
                ' 5. Arguments bind by position, so the member that runs is looked up at run time
                ' from a call of five arguments whose run-time types come from the parsed values.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Average_range)
                ' The same wrapping step follows every call. Whatever DoubleType.Result returns
                ' for this five-argument result becomes both the accessor's result and the value
                ' Execute returns.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six parameters: three pairs from param1 to param6, with no trailing value.
                ' Example: 6 / 2 = 3 pairs.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Six parameters reach this branch only when every check from Has3Params to
                ' Has5Params was false. The three pairs come from param1/param2, param3/param4 and
                ' param5/param6, in that order.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' param5 was the trailing value in the five-parameter branch, but here it opens
                ' pair 3: k = 3 gives param(2·3-1) = param5. A maintainer moving a field between
                ' branches must account for this role change.
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' param6 closes pair 3, since k = 3 gives param(2·3) = param6. It is the sixth and
                ' last parse. A throw here means no call is made and the accessor is not changed.
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six arguments, pairs kept adjacent. Criteria_range3 and Criteria3 come from
                ' param5 and param6.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3)
                ' The wrapped result of the six-argument call replaces whatever accessor.result
                ' held before, including any value left there by an earlier Execute on the same
                ' accessor.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Seven parameters: three pairs from param1 to param6, plus the trailing
                ' param7. Example: (7 - 1) / 2 = 3 pairs.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Seven parameters: this branch runs only after Has3Params through Has6Params were
                ' all false. The six pair parses below match the six-parameter branch one for one,
                ' and param7 is the only addition.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' param7 is passed last. The local name does not bind it to any named
                ' argument.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' All seven arguments go into one late-bound call: six paired values, then
                ' Average_range. Because embedded is typed Object, the member is looked up each
                ' time Execute runs. Visual Basic accepts such a call only when Option Strict is
                ' Off.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Average_range)
                ' If DoubleType.Result throws on the seven-argument result, accessor.result keeps
                ' its earlier value. The assignment completes only after the right-hand side has
                ' returned.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Eight parameters: four pairs from param1 to param8, with no trailing value.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Eight parameters means four pairs, reached only when every lower count check was
                ' false. The eight parses run from param1 to param8 before the call is made.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' param7 opens pair 4 here. In the seven-parameter branch, the same field was the
                ' trailing value passed in the last slot.
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight arguments in parameter order. Pair k always takes param(2k-1) and
                ' param(2k); for k = 4 that is param7 and param8.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4)
                ' The parsed locals are never stored on the accessor, and they end with this
                ' block. Only the wrapped eight-argument result outlives the branch.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine parameters: four pairs from param1 to param8, plus the trailing param9.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Nine parameters: the first eight parses are identical to those in the
                ' eight-parameter branch. The only addition is param9.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' param7 and param8 form pair 4, with k = 4 giving param(2·4-1) = param7 and
                ' param(2·4) = param8.
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' param9 is the trailing value: (9 - 1) / 2 = 4 pairs use param1 to param8,
                ' leaving param9 on its own. It is parsed last, so a throw here happens after all
                ' eight pair parses have already run.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' The nine arguments keep the rule used by every odd branch: all pairs first,
                ' the single trailing value last.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Average_range)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Ten parameters: five pairs from param1 to param10, with no trailing value.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Ten parameters means five pairs. This branch calls ParseAccessorParam ten times,
                ' once per field from param1 to param10, before it calls AverageIfs on the object
                ' read from the previous step.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' param9 was the trailing value in the nine-parameter branch, but here it opens
                ' pair 5: k = 5 gives param(2·5-1) = param9.
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments. The fifth pair is param9 with param10.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5)
                ' The ten-argument result is wrapped and stored. On this path, the earlier
                ' accessor.result is overwritten only once the call and the wrapping have both
                ' returned.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven parameters: five pairs from param1 to param10, plus the trailing
                ' param11. Example: (11 - 1) / 2 = 5 pairs.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Eleven parameters: the ten parses that follow match the ten-parameter branch
                ' field for field. param11 is then added as the trailing value.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Pair 5 takes param9 and param10, since k = 5 gives param(2·5-1) and param(2·5).
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' param11 is the trailing value and is passed last.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' The call receives eleven arguments: ten paired values, then Average_range. In
                ' every branch, the number of arguments handed to the late-bound call equals that
                ' branch's parameter count, which here is 11.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Average_range)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve parameters: six pairs from param1 to param12, with no trailing value.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Twelve parameters means six pairs. This branch is reached only after nine
                ' checks, Has3Params through Has11Params, were all false.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' param11 was the trailing value in the eleven-parameter branch, but here it opens
                ' pair 6: k = 6 gives param(2·6-1) = param11.
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve arguments. The sixth pair is param11 with param12.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6)
                ' The wrapped twelve-argument result becomes accessor.result, and Execute returns
                ' it after End If.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen parameters: six pairs from param1 to param12, plus the trailing
                ' param13.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Thirteen parameters: twelve paired parses that match the twelve-parameter branch
                ' exactly, then param13.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Pair 6 is param11 with param12, from k = 6. If either parse throws, param13 is
                ' never read.
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' param13 is the trailing value and is passed last.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' The call receives thirteen arguments. If any parsed value is Nothing, it is
                ' still passed in its own slot, so the positions of all later arguments stay the
                ' same.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Average_range)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen parameters: seven pairs from param1 to param14, with no trailing
                ' value.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Fourteen parameters means seven pairs. This branch is reached only when
                ' Has3Params through Has13Params, eleven checks in total, were all false.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' param13 was the trailing value one branch up, but here it opens pair 7: k = 7
                ' gives param(2·7-1) = param13.
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Fourteen arguments. The seventh pair is param13 with param14.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7)
                ' The wrapped fourteen-argument result is stored. The accessor keeps no record of
                ' how many arguments produced it.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen parameters: seven pairs from param1 to param14, plus the trailing
                ' param15. Example: (15 - 1) / 2 = 7 pairs.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Fifteen parameters: the fourteen paired parses below repeat the
                ' fourteen-parameter branch exactly, and then param15 follows.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Pair 7 is param13 with param14, from k = 7.
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' param15 is the trailing value and is passed last.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' The argument order is the fourteen-argument order from the previous branch, with
                ' Average_range appended in slot 15. The slot numbers of all paired values are the
                ' same in the two branches.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Average_range)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen parameters: eight pairs from param1 to param16, with no trailing
                ' value.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Sixteen parameters means eight pairs. Thirteen checks, Has3Params through
                ' Has15Params, were false before this one ran.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' param15 opens pair 8: k = 8 gives param(2·8-1) = param15. In the
                ' fifteen-parameter branch, param15 was the value passed last.
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Sixteen arguments. The eighth pair is param15 with param16.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8)
                ' Every branch writes the same two accessor fields in the same way. A change to
                ' how results are stored has to be repeated in all twenty-seven branches, and this
                ' is the fourteenth of them.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen parameters: eight pairs from param1 to param16, plus the trailing
                ' param17.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Seventeen parameters: sixteen paired parses, then param17 as the trailing value.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Pair 8 is param15 with param16, from k = 8. A throw on either field leaves
                ' param17 unparsed.
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' param17 is the trailing value and is passed last.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' The call receives seventeen arguments: sixteen paired values, then Average_range
                ' in slot 17.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Average_range)
                ' The wrapping and storing are the same as in every other branch. Execute returns
                ' this stored value once control passes End If.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen parameters: nine pairs from param1 to param18, with no trailing
                ' value.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Eighteen parameters means nine pairs. This branch calls ParseAccessorParam
                ' eighteen times, once per field from param1 to param18.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' param17 opens pair 9: k = 9 gives param(2·9-1) = param17. In the
                ' seventeen-parameter branch, param17 was passed last instead.
                Dim Criteria_range9 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim Criteria9 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Eighteen arguments. The ninth pair is param17 with param18.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Criteria_range9, Criteria9)
                ' This overwrites accessor.result with the wrapped eighteen-argument return. The
                ' method keeps no copy of the earlier value.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen parameters: nine pairs from param1 to param18, plus the trailing
                ' param19. Example: (19 - 1) / 2 = 9 pairs.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Nineteen parameters: eighteen paired parses, as in the eighteen-parameter
                ' branch, then param19.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Pair 9 is param17 with param18, from k = 9. A throw while parsing either one
                ' leaves param19 unparsed.
                Dim Criteria_range9 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim Criteria9 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' param19 is the trailing value and is passed last.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' The late-bound call receives nineteen arguments, with the trailing value again
                ' last in slot 19.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Criteria_range9, Criteria9, Average_range)
                accessor.result = DoubleType.Result(result)
                ' resolved becomes True only on the path where the nineteen-argument call and the
                ' wrapping have both returned.
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty parameters: ten pairs from param1 to param20, with no trailing value.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Twenty parameters means ten pairs. Seventeen earlier checks, Has3Params through
                ' Has19Params, were false.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim Criteria_range9 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim Criteria9 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' param19 opens pair 10: k = 10 gives param(2·10-1) = param19.
                Dim Criteria_range10 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim Criteria10 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Twenty arguments. The tenth pair is param19 with param20.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Criteria_range9, Criteria9, Criteria_range10, Criteria10)
                ' The wrapped twenty-argument result is stored on the accessor.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one parameters: ten pairs from param1 to param20, plus the trailing
                ' param21.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Twenty-one parameters: the twenty paired parses repeat the twenty-parameter
                ' branch, and then param21 is added.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim Criteria_range9 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim Criteria9 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Pair 10 is param19 with param20, from k = 10.
                Dim Criteria_range10 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim Criteria10 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' param21 is the trailing value and is passed last.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Twenty-one arguments: (21 - 1) / 2 = 10 pairs fill slots 1 to 20, and
                ' Average_range fills slot 21.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Criteria_range9, Criteria9, Criteria_range10, Criteria10, Average_range)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two parameters: eleven pairs from param1 to param22, with no trailing
                ' value.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Twenty-two parameters means eleven pairs, parsed through twenty-two
                ' ParseAccessorParam calls.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim Criteria_range9 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim Criteria9 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim Criteria_range10 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim Criteria10 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' param21 opens pair 11: k = 11 gives param(2·11-1) = param21. In the
                ' twenty-one-parameter branch, this field was the trailing value.
                Dim Criteria_range11 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim Criteria11 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Twenty-two arguments. The eleventh pair is param21 with param22.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Criteria_range9, Criteria9, Criteria_range10, Criteria10, Criteria_range11, Criteria11)
                ' The wrapped twenty-two-argument result is stored on the accessor.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three parameters: eleven pairs from param1 to param22, plus the
                ' trailing param23. Example: (23 - 1) / 2 = 11 pairs.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Twenty-three parameters: twenty-two paired parses, then param23.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim Criteria_range9 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim Criteria9 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim Criteria_range10 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim Criteria10 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Pair 11 is param21 with param22, from k = 11.
                Dim Criteria_range11 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim Criteria11 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' param23 is the trailing value and is passed last.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' All twenty-three arguments go into one late-bound call, with Average_range in
                ' slot 23.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Criteria_range9, Criteria9, Criteria_range10, Criteria10, Criteria_range11, Criteria11, Average_range)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four parameters: twelve pairs from param1 to param24, with no
                ' trailing value.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Twenty-four parameters means twelve pairs. Twenty-one checks, Has3Params through
                ' Has23Params, were false before this one.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim Criteria_range9 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim Criteria9 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim Criteria_range10 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim Criteria10 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim Criteria_range11 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim Criteria11 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' param23 opens pair 12: k = 12 gives param(2·12-1) = param23.
                Dim Criteria_range12 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim Criteria12 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Twenty-four arguments. The twelfth pair is param23 with param24.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Criteria_range9, Criteria9, Criteria_range10, Criteria10, Criteria_range11, Criteria11, Criteria_range12, Criteria12)
                ' The wrapped twenty-four-argument result is stored on the accessor.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five parameters: twelve pairs from param1 to param24, plus the
                ' trailing param25.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Twenty-five parameters: twenty-four paired parses, then param25.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim Criteria_range9 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim Criteria9 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim Criteria_range10 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim Criteria10 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim Criteria_range11 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim Criteria11 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Pair 12 is param23 with param24, from k = 12.
                Dim Criteria_range12 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim Criteria12 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' param25 is the trailing value and is passed last.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Twenty-five arguments: (25 - 1) / 2 = 12 pairs, with Average_range in slot 25.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Criteria_range9, Criteria9, Criteria_range10, Criteria10, Criteria_range11, Criteria11, Criteria_range12, Criteria12, Average_range)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six parameters: thirteen pairs from param1 to param26, with no
                ' trailing value.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Twenty-six parameters means thirteen pairs, parsed through twenty-six
                ' ParseAccessorParam calls.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim Criteria_range9 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim Criteria9 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim Criteria_range10 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim Criteria10 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim Criteria_range11 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim Criteria11 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim Criteria_range12 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim Criteria12 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' param25 opens pair 13: k = 13 gives param(2·13-1) = param25. It was the trailing
                ' value one branch up.
                Dim Criteria_range13 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim Criteria13 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Twenty-six arguments. The thirteenth pair is param25 with param26.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Criteria_range9, Criteria9, Criteria_range10, Criteria10, Criteria_range11, Criteria11, Criteria_range12, Criteria12, Criteria_range13, Criteria13)
                ' The wrapped twenty-six-argument result is stored on the accessor.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven parameters: thirteen pairs from param1 to param26, plus the
                ' trailing param27. Example: (27 - 1) / 2 = 13 pairs.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Twenty-seven parameters: twenty-six paired parses, then param27.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim Criteria_range9 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim Criteria9 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim Criteria_range10 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim Criteria10 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim Criteria_range11 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim Criteria11 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim Criteria_range12 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim Criteria12 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Pair 13 is param25 with param26, from k = 13.
                Dim Criteria_range13 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim Criteria13 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' param27 is the trailing value and is passed last.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' All twenty-seven arguments go into one call, with Average_range in slot 27.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Criteria_range9, Criteria9, Criteria_range10, Criteria10, Criteria_range11, Criteria11, Criteria_range12, Criteria12, Criteria_range13, Criteria13, Average_range)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight parameters: fourteen pairs from param1 to param28, with no
                ' trailing value. This is the largest even count handled.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Twenty-eight parameters means fourteen pairs. Twenty-five checks, Has3Params
                ' through Has27Params, failed first.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim Criteria_range9 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim Criteria9 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim Criteria_range10 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim Criteria10 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim Criteria_range11 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim Criteria11 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim Criteria_range12 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim Criteria12 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim Criteria_range13 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim Criteria13 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' param27 opens pair 14: k = 14 gives param(2·14-1) = param27.
                Dim Criteria_range14 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim Criteria14 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Twenty-eight arguments. The fourteenth pair is param27 with param28.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Criteria_range9, Criteria9, Criteria_range10, Criteria10, Criteria_range11, Criteria11, Criteria_range12, Criteria12, Criteria_range13, Criteria13, Criteria_range14, Criteria14)
                ' The wrapped twenty-eight-argument result is stored on the accessor.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine parameters, the largest count handled here: fourteen pairs from
                ' param1 to param28, plus the trailing param29. Example: (29 - 1) / 2 = 14
                ' pairs. A count above 29 matches no branch and leaves the accessor untouched.
                Dim embedded As Object = accessor.prev.result.Obj
                ' Twenty-nine parameters: every check from Has3Params to Has28Params, twenty-six
                ' in all, was false before this one.
                Dim Criteria_range1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Criteria_range2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Criteria_range3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Criteria3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Criteria_range4 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Criteria4 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Criteria_range5 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Criteria5 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim Criteria_range6 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim Criteria6 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim Criteria_range7 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim Criteria7 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim Criteria_range8 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Criteria8 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim Criteria_range9 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim Criteria9 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim Criteria_range10 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim Criteria10 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim Criteria_range11 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim Criteria11 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim Criteria_range12 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim Criteria12 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim Criteria_range13 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim Criteria13 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Pair 14, the last pair any branch builds, is param27 with param28, from k = 14.
                Dim Criteria_range14 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' param28 is the highest-numbered field that Execute reads as part of a pair.
                Dim Criteria14 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' param29 is the trailing value and is passed last. It is the only parameter
                ' in this branch that does not belong to a pair.
                Dim Average_range As Object = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' All twenty-nine arguments go in one late-bound call. As in every branch, an
                ' exception from the call escapes before result or resolved are written.
                Dim result As Object = embedded.AverageIfs(Criteria_range1, Criteria1, Criteria_range2, Criteria2, Criteria_range3, Criteria3, Criteria_range4, Criteria4, Criteria_range5, Criteria5, Criteria_range6, Criteria6, Criteria_range7, Criteria7, Criteria_range8, Criteria8, Criteria_range9, Criteria9, Criteria_range10, Criteria10, Criteria_range11, Criteria11, Criteria_range12, Criteria12, Criteria_range13, Criteria13, Criteria_range14, Criteria14, Average_range)
                ' The wrapped twenty-nine-argument result is stored. This is the largest call
                ' Execute makes.
                accessor.result = DoubleType.Result(result)
                ' This is the last place where resolved can become True. After End If, only the
                ' return remains.
                accessor.resolved = True
            End If
            ' This returns whatever accessor.result holds. After a matched branch that is the
            ' value just stored. When no branch matched, it is the value left from before, and
            ' resolved is not changed on that path.
            Return accessor.result
        End Function

    End Class

End Class
