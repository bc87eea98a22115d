Imports cyrevan.script.common

Partial Public Class AveDevResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_avedev
        Inherits ElementResolverAction

        ''' <summary>
        ''' Resolves a call to the spreadsheet's average absolute deviation function with one to
        ''' thirty arguments. Every branch runs the same steps in the same order. It reads the
        ''' receiver from the previous element, parses each argument, makes the call, wraps the
        ''' result and marks the accessor resolved. Each argument count has its own copy of
        ''' these steps, so a change to any one step must be made in all thirty branches.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The tests run from one argument upward, and only the first true one runs its
            ' branch. If none is true, for example with no arguments or with more than thirty,
            ' no call is made. In that case this method sets neither result nor resolved.
            If accessor.Has1Params Then
                ' The receiver is read before any argument is parsed. If prev is Nothing, the
                ' member access throws here, before any parsing work is done.
                Dim obj = accessor.prev.result.Obj
                ' Arguments are parsed one at a time in position order. If one parse throws,
                ' the values already parsed are discarded and the function is never called.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Worked example: an argument holding 2, 4 and 6 has mean 4 and absolute
                ' deviations 2, 0 and 2, so the result is 4 / 3, about 1.333.
                Dim res = obj.AveDev(param1)
                ' In this method the result is stored before resolved is set, so resolved is
                ' only true after the wrapped value from this call is in place.
                accessor.result = DoubleType.Result(res)
                ' Nothing here catches an exception from the call. Such an error leaves both
                ' result and resolved as they were and propagates out of Execute.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' Two arguments, 1 and 5, have mean 3 and a deviation of 2 each, so the result
                ' is 2.
                Dim obj = accessor.prev.result.Obj
                ' obj, param1 and param2 are declared with Dim inside this ElseIf block, so they
                ' are scoped to it. Each branch can reuse the same names, and no parsed value from
                ' one branch can reach another branch or outlive End If.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The second argument is parsed only after the first parse has returned. A throw
                ' here comes after one completed parse, so anything that parse did before
                ' returning has already happened.
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Each parsed value goes to the same position in the call. The function pools
                ' all its arguments, so passing 5 and 1 instead still gives 2.
                Dim res = obj.AveDev(param1, param2)
                ' This assignment replaces whatever accessor.result held before, so a result from
                ' an earlier Execute on the same accessor is overwritten, not combined. For the 1
                ' and 5 example, the wrapped value carries 2.
                accessor.result = DoubleType.Result(res)
                ' Execute ends with Return accessor.result, not Return res. What the caller
                ' receives from this branch is therefore the wrapped value stored just above.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' Three arguments, 1, 2 and 6, have mean 3 and deviations 2, 1 and 3, so the
                ' result is 6 / 3 = 2.
                Dim obj = accessor.prev.result.Obj
                ' obj holds the receiver reference taken before any argument is parsed. If a parse
                ' below replaced prev.result or its Obj, the call would still go to the receiver
                ' read here.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Three parses run back to back before any call. If the third one throws, two have
                ' already completed and the AveDev call below never happens.
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' This branch reads param1 to param3 only; higher-numbered parameters are not
                ' looked at here.
                Dim res = obj.AveDev(param1, param2, param3)
                ' Duplicate values each count on their own. 2, 2 and 8 have mean 4 and deviations
                ' 2, 2 and 4, which sum to 8, so res is 8 / 3, about 2.667.
                accessor.result = DoubleType.Result(res)
                ' Nothing in Execute ever sets resolved to False. Once a branch has set it, a
                ' later Execute on the same accessor that matches no branch leaves that True in
                ' place.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Four arguments, 1, 1, 3 and 3, have mean 2 and a deviation of 1 each, so the
                ' result is 1.
                Dim obj = accessor.prev.result.Obj
                ' Each of the four arguments is parsed and passed on its own, even when values
                ' repeat. For the 1, 1, 3 and 3 example, the divisor is therefore 4, not 2.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Adding the same amount to every value leaves the result unchanged, because the
                ' mean moves by that amount too. 101, 101, 103 and 103 have mean 102 and also give
                ' 1.
                Dim res = obj.AveDev(param1, param2, param3, param4)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Five arguments, 1 to 5, have mean 3. Their deviations 2, 1, 0, 1 and 2 sum
                ' to 6, so the result is 6 / 5 = 1.2.
                Dim obj = accessor.prev.result.Obj
                ' The same ParseAccessorParam call handles every position, so all five arguments
                ' go through one parsing route whatever their place in the call.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Multiplying every value by one factor multiplies the result by it. 2, 4, 6, 8
                ' and 10 have mean 6 and deviations 4, 2, 0, 2 and 4, which sum to 12, so the
                ' result is 12 / 5 = 2.4, twice the 1.2 above.
                Dim res = obj.AveDev(param1, param2, param3, param4, param5)
                ' DoubleType.Result receives only res, so the stored value depends on this call's
                ' return alone. Apart from its Obj, nothing from the previous element reaches
                ' result.
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six equal arguments, such as 7 each, have mean 7 and a deviation of 0 each,
                ' so the result is 0. Equal values are the only way to reach zero.
                Dim obj = accessor.prev.result.Obj
                ' All six parse calls below run even when their arguments are equal, as in the
                ' example of six values of 7. No value is reused from an earlier parse.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' The values are passed as separate positions. Gathering them into one array
                ' here would hand the function a single argument instead of six.
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6)
                ' A result of 0 is still wrapped and stored, and resolved is then set to True. A
                ' zero here means a resolved call whose values were all equal, not a missing
                ' result.
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Seven arguments, -3 to 3, have mean 0. Their deviations sum to 12, so the
                ' result is 12 / 7, about 1.714.
                Dim obj = accessor.prev.result.Obj
                ' Seven parses run below in the same order as the positions in the call, so param4
                ' always holds the parsed fourth argument and goes to the fourth position.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' For -3 to 3 the deviations come in matching pairs, 3 and 3, 2 and 2, and 1 and
                ' 1, plus 0 for the middle value. That pairing gives the sum of 12 whichever sign
                ' comes first.
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Negative values count by their distance from the mean, just like positive
                ' ones. Eight arguments, four of -1 and four of 1, have mean 0, so the result
                ' is 1.
                Dim obj = accessor.prev.result.Obj
                ' Each of the eight parses below reads its own accessor field, param1 to param8.
                ' The order of these fields is the order in which the arguments reach the call.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' One far-off value pulls the result up. Seven values of 0 and one of 8 have mean
                ' 1, with deviations of 1 seven times and 7 once, which sum to 14, so the result
                ' is 14 / 8 = 1.75.
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine arguments, 0 to 8, have mean 4. Their deviations 4, 3, 2, 1, 0, 1, 2, 3
                ' and 4 sum to 20, so the result is 20 / 9, about 2.222.
                Dim obj = accessor.prev.result.Obj
                ' Nine parses follow. A throw from the ninth ends Execute after eight parses have
                ' completed, before obj is used.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Eight values of 0 and one of 9 have mean 1. Their deviations are 1 eight times
                ' and 8 once, which sum to 16, so the result is 16 / 9, about 1.778.
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Ten arguments, 1 to 10, have mean 5.5. The deviations 4.5, 3.5, 2.5, 1.5 and
                ' 0.5 each occur twice and sum to 25, so the result is 2.5.
                Dim obj = accessor.prev.result.Obj
                ' For consecutive values from 1 to an even count n, no value equals the mean, and
                ' the result is exactly n / 4. The ten-argument example gives 10 / 4 = 2.5.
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
                ' The positions in this call must run from param1 to param10 in order,
                ' matching the branch test. Leaving a position out shifts every later value
                ' one place to the left.
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven arguments, 0 to 10, have mean 5. Their deviations run from 5 down to 0
                ' and back to 5 and sum to 30, so the result is 30 / 11, about 2.727.
                Dim obj = accessor.prev.result.Obj
                ' Eleven parses follow in position order, and param11 is parsed last. A failure
                ' there comes after ten completed parses and before the call.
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
                ' Shifting every value leaves the result alone here too. The values 100 to 110
                ' also have deviations from 5 down to 0 and back to 5, so res is again about
                ' 2.727.
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve arguments, 1 to 12, have mean 6.5. The deviations 5.5 down to 0.5 each
                ' occur twice and sum to 36, so the result is 36 / 12 = 3, which matches the
                ' even-run rule n / 4.
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' In the 1 to 12 example the six pairs 1 and 12, 2 and 11, and so on each sum to
                ' 13. Each value in a pair therefore lies the same distance from the mean of 6.5.
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Different data can share one result. Six values of 0 and six of 6 have mean 3
                ' and a deviation of 3 each, so they also give 3.
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen arguments, 1 to 13, have mean 7. The deviations 6 down to 0 and back to
                ' 6 sum to 42, so the result is 42 / 13, about 3.231. For an odd count, the middle
                ' value equals the mean and adds 0.
                Dim obj = accessor.prev.result.Obj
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
                ' res is stored only in the form that DoubleType.Result wraps it in on the next
                ' step. It is never assigned to accessor.result directly.
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen arguments, 1 to 14, have mean 7.5. The deviations 6.5 down to 0.5 each
                ' occur twice and sum to 49, so the result is 49 / 14 = 3.5, which is 14 / 4.
                Dim obj = accessor.prev.result.Obj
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
                ' Doubling the values doubles the result. The values 2, 4 and so on up to 28 give
                ' 7, twice the 3.5 for 1 to 14.
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen arguments, 1 to 15, have mean 8. The deviations 7 down to 0 and back
                ' to 7 sum to 56, so the result is 56 / 15, about 3.733.
                Dim obj = accessor.prev.result.Obj
                ' In the 1 to 15 example, the middle argument, 8, equals the mean, so it adds 0 to
                ' the sum, though its parse still runs like the rest.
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
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15)
                ' Every branch wraps res with the same DoubleType.Result call, so the stored value
                ' has the same kind whatever the argument count.
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen arguments, eight of -2 and eight of 2, have mean 0 and a deviation of 2
                ' each, so the result is 2. For 1 to 16 instead, the even-run rule gives 16 / 4 =
                ' 4.
                Dim obj = accessor.prev.result.Obj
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
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen arguments, 1 to 17, have mean 9. The deviations 8 down to 0 and back
                ' to 8 sum to 72, so the result is 72 / 17, about 4.235.
                Dim obj = accessor.prev.result.Obj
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
                ' param17 is the last parse before the call, and all seventeen parses must return
                ' before obj is used at all.
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen arguments, 2, 4 and so on up to 36, have mean 19. The deviations 17, 15
                ' and so on down to 1 each occur twice and sum to 162, so the result is 162 / 18 =
                ' 9, twice the 4.5 that 1 to 18 gives.
                Dim obj = accessor.prev.result.Obj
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
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen arguments, 1 to 19, have mean 10. The deviations 9 down to 0 and back
                ' to 9 sum to 90, so the result is 90 / 19, about 4.737.
                Dim obj = accessor.prev.result.Obj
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
                ' With nineteen values spaced by 2 instead, 2 to 38, every deviation doubles and
                ' the result becomes 180 / 19, about 9.474.
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Dropping a position changes both the mean and the divisor. Leaving out the value
                ' 19 turns 1 to 19 into 1 to 18, and the result falls from about 4.737 to 4.5.
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty arguments, ten of 0 and ten of 10, have mean 5 and a deviation of 5
                ' each, so the result is 5.
                Dim obj = accessor.prev.result.Obj
                ' All twenty parses complete before AveDev runs. The example of ten values of 0
                ' and ten of 10 therefore reaches the call as twenty separate values.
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
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one arguments, 1 to 21, have mean 11. The deviations 10 down to 0 and
                ' back to 10 sum to 110, so the result is 110 / 21, about 5.238.
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Twenty-one values of 5 would make every deviation 0, so res would be 0 however
                ' many positions are filled.
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Twenty values of 0 and one of 21 have mean 1. Their deviations are 1 twenty
                ' times and 20 once, which sum to 40, so the result is 40 / 21, about 1.905.
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21)
                accessor.result = DoubleType.Result(res)
                ' As in every other branch, resolved is the last assignment in the block. Nothing
                ' in this branch runs after it.
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two arguments, 1 to 22, have mean 11.5. The deviations 10.5 down to 0.5
                ' each occur twice and sum to 121, so the result is 121 / 22 = 5.5, which is 22 /
                ' 4.
                Dim obj = accessor.prev.result.Obj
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
                ' Eleven values of -1 and eleven of 1 have mean 0 and a deviation of 1 each, so
                ' twenty-two such arguments give 1.
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three arguments, 1 to 23, have mean 12. The deviations 11 down to 0 and
                ' back to 11 sum to 132, so the result is 132 / 23, about 5.739.
                Dim obj = accessor.prev.result.Obj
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
                ' accessor.param23 is read in this branch and in each of the seven that follow. No
                ' branch with fewer arguments reads it.
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-three values of 0 and one of 24 have mean 1. Their deviations are 1
                ' twenty-three times and 23 once, which sum to 46, so the result is 46 / 24, about
                ' 1.917.
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Twelve values of 0 and twelve of 4 give a different answer from that outlier
                ' case. They have mean 2 and a deviation of 2 each, so the result is 2.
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
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five arguments, 1 to 25, have mean 13. The deviations 12 down to 0 and
                ' back to 12 sum to 156, so the result is 156 / 25 = 6.24.
                Dim obj = accessor.prev.result.Obj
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
                ' For an odd run from 1 to n, the result falls just under n / 4, by 1 / (4n). Here
                ' 25 / 4 = 6.25 less 0.01 gives 6.24.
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
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six arguments, 1 to 26, have mean 13.5. The deviations 12.5 down to 0.5
                ' each occur twice and sum to 169, so the result is 169 / 26 = 6.5.
                Dim obj = accessor.prev.result.Obj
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
                ' Adding 0.5 to each of 1 to 26 moves the mean to 14 but leaves every deviation
                ' unchanged, so the result stays 6.5.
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
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven arguments, 1 to 27, have mean 14. The deviations 13 down to 0 and
                ' back to 13 sum to 182, so the result is 182 / 27, about 6.741.
                Dim obj = accessor.prev.result.Obj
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
                ' For 1 to 27, the gap below 27 / 4 = 6.75 is 1 / 108, about 0.009, which gives a
                ' res of about 6.741.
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
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight arguments, 1 to 28, have mean 14.5. The deviations 13.5 down to 0.5
                ' each occur twice and sum to 196, so the result is 196 / 28 = 7.
                Dim obj = accessor.prev.result.Obj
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
                ' Fourteen values of 0 and fourteen of 14 have mean 7 and a deviation of 7 each,
                ' so they also give 7, the same as 1 to 28.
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
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine arguments, 1 to 29, have mean 15. The deviations 14 down to 0 and
                ' back to 14 sum to 210, so the result is 210 / 29, about 7.241.
                Dim obj = accessor.prev.result.Obj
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
                ' Following the odd-run rule, 1 to 29 falls short of 29 / 4 = 7.25 by 1 / 116,
                ' about 0.009.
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
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' Thirty is the highest count with a branch. A call with more arguments
                ' matches no test and falls through to the return below unchanged.
                Dim obj = accessor.prev.result.Obj
                ' Thirty parses run here, one more than in the branch above. accessor.param30 is
                ' read nowhere else in Execute.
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
                ' Twenty-nine values of 0 and one of 30 have mean 1. The deviations sum to 29 plus
                ' 29, which is 58, so the result is 58 / 30, about 1.933.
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
                ' This is the last parse in the method. After it, the call receives all thirty
                ' parsed values at once.
                Dim param30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' Thirty arguments, 1 to 30, have mean 15.5. The deviations 14.5 down to 0.5
                ' each occur twice and sum to 225, so the result is 225 / 30 = 7.5.
                Dim res = obj.AveDev(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29, param30)
                ' For the 1 to 30 example, res is 7.5, which fits the even-run rule n / 4 with n =
                ' 30.
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            End If

            ' This value is returned on every path. When no branch matched, it is whatever
            ' result held before Execute was called.
            Return accessor.result
        End Function

    End Class


End Class
