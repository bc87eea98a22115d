Imports System.ComponentModel.Composition
Imports UIAOffice
Imports cyrevan.script.common

Partial Public Class NpvResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_npv
        Inherits ElementResolverAction

        ''' <summary>
        ''' Runs the net present value worksheet function on the object left by the previous
        ''' step in the accessor chain. Arg1 is the rate and Arg2 onward are the cash flows, so
        ''' at least two arguments are needed. The spreadsheet divides the value in argument K
        ''' by (1 + rate)^(K - 1), so even the first cash flow is discounted by one full period.
        ''' Counts from 2 to 30 are handled, one branch per count, and each branch passes
        ''' exactly as many arguments as the script supplied. With 0, 1 or more than 30
        ''' parameters no branch runs: result and resolved keep whatever they held before, and
        ''' that earlier result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext,
                          ByVal accessor As ElementAccessor) As Object
            ' The ElseIf tests run from 2 upward and only the first true one runs. Each
            ' HasNParams test has to be true for exactly N parameters. A test that also
            ' accepted larger counts would send the call down a shorter branch and silently
            ' drop the trailing cash flows.
            If accessor.Has2Params() Then
                ' Typing the target as Object makes the Npv calls below late bound. The Visual
                ' Basic runtime looks the member up on the run-time object, which must expose
                ' Npv with this many arguments, or the call throws instead of returning. Late
                ' binding compiles only with Option Strict off for this file.
                Dim target = accessor.prev.result.Obj
                ' Arguments are parsed in order, param1 first. If any parse throws, nothing
                ' after it runs: Npv is not called and the accessor stays unresolved.
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With only two arguments this is the sole cash flow, so the result is this
                ' value divided by (1 + rate).
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' With rate 0.1 and value 110, the result is 110 / 1.1 = 100. A rate of -1
                ' makes the divisor zero. If the spreadsheet rejects the arguments, the call
                ' throws and the two assignments below are skipped.
                Dim value = target.Npv(arg1, arg2)
                ' The late-bound call returns Object, and DoubleType.Result hands it to the
                ' script as a number. The result is stored before resolved is set.
                accessor.result = DoubleType.Result(value)
                ' This is set only after both the call and the conversion have returned, so
                ' resolved being True always goes with a result from this call.
                accessor.resolved = True
            ElseIf accessor.Has3Params() Then
                ' Every branch repeats the same steps in the same order: read the target,
                ' parse the arguments from param1 upward, call Npv, then set result and
                ' resolved. A change to one branch has to be made in all twenty-nine.
                Dim target = accessor.prev.result.Obj
                ' Only position makes this the rate. The same parse routine handles every slot, so
                ' nothing here tells a rate from a cash flow. The rate is a per-period fraction,
                ' so 10 percent is 0.1. Passed as 10 instead, every divisor becomes a power of 11,
                ' and 110 in the next slot would count for 10 rather than 100.
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' This is the first cash flow, divided by (1 + rate) to the first power. At rate
                ' 0.25 the divisor is 1.25, so 125 here yields 100 and 50 yields 40.
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' The second cash flow is divided by (1 + rate)^2. At rate 0.1 the same 121 would
                ' give 110 in the first slot but gives 100 here, so moving a value one slot later
                ' cuts its contribution by about 9.1 percent.
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Rate plus two cash flows. At rate 0.1, 110 and 121 give 110 / 1.1 + 121 /
                ' 1.21 = 100 + 100 = 200.
                Dim value = target.Npv(arg1, arg2, arg3)
                ' This replaces any earlier result on this accessor outright. A second Execute
                ' with the same parameters stores a fresh number rather than adding to the old
                ' one: with the example above it stores 200 again, not 400.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has4Params() Then
                ' The target is read only inside a branch, after its count test has passed. An
                ' accessor whose parameter count matches no test never reads prev at all, so that
                ' case cannot fail on the previous step's result.
                Dim target = accessor.prev.result.Obj
                ' Four parameters mean one rate and three cash flows. At rate 0.05 the three
                ' divisors are 1.05, 1.1025 and 1.157625, so 105, 110.25 and 115.7625 each
                ' contribute 100 and the result is 300.
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Arg4 is divided by (1 + rate)^3, which is 1.331 at rate 0.1. So 133.1 here adds
                ' 100 and 13.31 adds 10.
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Rate plus three cash flows. At rate 0 every divisor is 1, so 5, 10 and 15
                ' give their plain sum, 30.
                Dim value = target.Npv(arg1, arg2, arg3, arg4)
                ' A zero in the middle keeps the later values in their own periods. At rate 0.1,
                ' flows 110, 0 and 133.1 give 100 + 0 + 100 = 200. Leaving out the zero would move
                ' 133.1 to the second slot and give 100 + 110 = 210 instead.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has5Params() Then
                Dim target = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' With 10 in each of arg2 to arg5 at rate 0.1, the four terms are about 9.0909,
                ' 8.2645, 7.5131 and 6.8301, together about 31.699. Equal amounts count for less
                ' the later their slot.
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Arg5, the last cash flow, is divided by (1 + rate)^4. At rate 0.1 that
                ' divisor is 1.4641.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5)
                ' Scaling every cash flow scales the result by the same factor, but changing the
                ' rate does not scale it evenly. The 31.699 above becomes 316.99 with 100 in each
                ' slot. At rate 0.2 the same four 10s give about 8.3333 + 6.9444 + 5.7870 + 4.8225
                ' = 25.887.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has6Params() Then
                ' Each Dim here declares a new local scoped to this ElseIf block. Target and arg1
                ' to arg6 carry nothing over from the branches above; only the names repeat.
                Dim target = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five cash flows of 1 at rate 0.1 sum to about 0.9091 + 0.8264 + 0.7513 + 0.6830
                ' + 0.6209 = 3.7908. That equals (1 - 1.1^-5) / 0.1, the usual closed form for
                ' equal payments.
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Arg6 is divided by (1 + rate)^5. At rate 0.1 that is 1.61051, so 161.051 in
                ' this slot adds 100.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6)
                ' Nothing between the call and this assignment inspects the returned number, so
                ' whatever the spreadsheet computes for these six arguments is what gets stored.
                ' With the five 1s above at rate 0.1, that is about 3.7908.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has7Params() Then
                Dim target = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Negative rates above -1 enlarge the cash flows instead of shrinking them. At
                ' rate -0.5 every divisor is a power of 0.5, so 10 in arg2 counts as 20. Here, six
                ' periods out, 10 counts as 10 / 0.015625 = 640.
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Arg7 is discounted over six periods. At rate 0.1 the divisor is 1.771561, so
                ' 177.1561 in this slot adds 100.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7)
                ' Below -1 the base 1 + rate is negative, so by the formula the divisors alternate
                ' in sign. At rate -2, arg2 is divided by -1 and arg3 by 1, so 10 and 10 give -10
                ' + 10 = 0.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has8Params() Then
                Dim target = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Arg8, the seventh cash flow, is divided by (1 + rate)^7 ≈ 1.9487 at rate 0.1, so
                ' 194.87171 here adds 100. A value seven periods out keeps roughly half its face
                ' amount at that rate.
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Seven cash flows. A zero cash flow adds nothing but still holds its period,
                ' so the values after it are discounted as if it were nonzero.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8)
                ' Seven cash flows of 100 give 700 at rate 0. At rate 0.1 the same seven give
                ' about 486.84, with the first term 90.91 and the last 51.32.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has9Params() Then
                ' Nine parameters mean eight cash flows. In every branch the number of cash flows
                ' is the parameter count minus one, because arg1 is always the rate.
                Dim target = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' At rate 0.1 the divisor 1.1^8 ≈ 2.1436 leaves a value in this slot with about
                ' 46.65 percent of its face amount.
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Arg9 is divided by (1 + rate)^8, about 2.1436 at rate 0.1.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9)
                ' Eight cash flows of 1 give about 5.3349 at rate 0.1 and exactly 8 at rate 0.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has10Params() Then
                Dim target = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' At rate 0.1 the divisor for arg10 is about 2.3579, so 235.79 here adds about
                ' 100. At rate 0.2 that divisor rises to 1.2^9 ≈ 5.1598, and the same value adds
                ' only about 45.7.
                Dim arg10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Arg10 is discounted over nine periods, 1.1^9 ≈ 2.3579 at rate 0.1.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10)
                ' At rate 0 every divisor is 1, so nine cash flows of 100 give exactly 900. Any
                ' positive rate shrinks every term, so for positive cash flows this is the highest
                ' result a non-negative rate can produce.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has11Params() Then
                ' Eleven parameters mean arg1 as the rate and arg2 to arg11 as ten cash flows, the
                ' first over one period and the last over ten.
                Dim target = accessor.prev.result.Obj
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
                ' Ten cash flows of 1 at rate 0.1 add up to about 6.1446. At rate 0 the same ten
                ' give 10, so discounting removes nearly 39 percent of their total.
                Dim arg11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Ten cash flows. At rate 0.1, arg11 is divided by 1.1^10 ≈ 2.5937, so a value
                ' here counts for about 39% of its face amount.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has12Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Arg12, the eleventh cash flow, is divided by 1.1^11 ≈ 2.8531 at rate 0.1, so
                ' 285.31 here adds about 100.
                Dim arg12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Argument order is period order. Swapping two cash flows changes the result
                ' even though the same numbers are passed.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12)
                ' Swapping changes the result even for two values. At rate 0.1, 110 then 121 give
                ' 100 + 100 = 200, while 121 then 110 give 110 + about 90.909 = about 200.909.
                ' Putting the larger amount earlier yields more.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has13Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' At rate 0.1 arg13 is divided by 1.1^12 ≈ 3.1384, so it keeps about 31.9 percent
                ' of its face amount.
                Dim arg13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Arg13 is divided by (1 + rate)^12. At rate 0 the result is still the plain
                ' sum of the twelve cash flows.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13)
                ' At rate 0.05 the same slot's divisor is only 1.05^12 ≈ 1.7959. Halving the rate
                ' therefore raises a late value's share from about 31.9 to about 55.7 percent;
                ' late slots react most to the rate.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has14Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Arg14 sits thirteen periods out and is divided by 1.1^13 ≈ 3.4523 at rate 0.1,
                ' so 345.23 here adds about 100.
                Dim arg14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Thirteen cash flows. A negative value is discounted the same way as a
                ' positive one and lowers the result.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14)
                ' A negative early flow and a positive later one can net to a small figure. At
                ' rate 0.1, -100 in arg2 and 121 in arg3 give about -90.909 + 100 = 9.091. The
                ' result drops below zero when the discounted negatives outweigh the discounted
                ' positives.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has15Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' At rate 0.1 a value here keeps about 26.3 percent of its face amount, since 1 /
                ' 3.7975 ≈ 0.2633.
                Dim arg15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Arg15 is discounted over fourteen periods, 1.1^14 ≈ 3.7975 at rate 0.1.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15)
                ' Fourteen cash flows of 1 at rate 0.1 total about 7.3667, against 14 at rate 0.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has16Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Arg16, fifteen periods out, is divided by about 4.1772 at rate 0.1, so 417.72
                ' here adds about 100.
                Dim arg16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Arg16 is discounted over fifteen periods, 1.1^15 ≈ 4.1772 at rate 0.1.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16)
                ' Fifteen cash flows of 1 at rate 0.1 total about 7.6061. Adding the fifteenth
                ' period raised the fourteen-flow total of about 7.3667 by only about 0.24.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has17Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' At rate 0.1 the divisor for arg17 is 1.1^16 ≈ 4.595, so a value here keeps under
                ' 22 percent of its face amount.
                Dim arg17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Sixteen cash flows, the last divided by (1 + rate)^16.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has18Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Arg18 is divided by 1.1^17 ≈ 5.0545 at rate 0.1, so 505.45 here adds about 100.
                Dim arg18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Seventeen cash flows, the last divided by (1 + rate)^17.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has19Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Arg19 is divided by 1.1^18 ≈ 5.5599 at rate 0.1, so a value here counts for
                ' about 18 percent of its face amount.
                Dim arg19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Eighteen cash flows, the last divided by (1 + rate)^18.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18, arg19)
                ' Eighteen cash flows of 1 at rate 0.1 total about 8.2014.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has20Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' At rate 0.1 a value in this slot keeps about 16.35 percent of its face amount,
                ' since 1 / 6.1159 ≈ 0.1635.
                Dim arg20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Arg20 is divided by (1 + rate)^19, about 6.1159 at rate 0.1.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18, arg19, arg20)
                ' Nineteen cash flows of 1 total about 8.3649 at rate 0.1 and 19 at rate 0, so at
                ' that rate discounting removes more than half of their face total.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has21Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Arg21, twenty periods out, is divided by 1.1^20 ≈ 6.7275 at rate 0.1 and keeps
                ' about 14.9 percent of its face amount.
                Dim arg21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Twenty cash flows, the last divided by (1 + rate)^20.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18, arg19, arg20,
                                       arg21)
                ' Twenty cash flows of 1 at rate 0.1 total about 8.5136, only about 0.15 more than
                ' the nineteen-flow total.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has22Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Arg22 is divided by 1.1^21 ≈ 7.4002 at rate 0.1, so 740.02 here adds about 100.
                Dim arg22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Twenty-one cash flows, the last divided by (1 + rate)^21.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18, arg19, arg20,
                                       arg21, arg22)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has23Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' At rate 0.1 the divisor for arg23 is 1.1^22 ≈ 8.1403, leaving about 12.3 percent
                ' of a value placed here.
                Dim arg23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Twenty-two cash flows, the last divided by (1 + rate)^22.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18, arg19, arg20,
                                       arg21, arg22, arg23)
                ' Twenty-two cash flows of 1 at rate 0.1 total about 8.7715.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has24Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Arg24 is divided by 1.1^23 ≈ 8.9543 at rate 0.1, so a value here keeps about
                ' 11.2 percent of its face amount.
                Dim arg24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Twenty-three cash flows, the last divided by (1 + rate)^23.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18, arg19, arg20,
                                       arg21, arg22, arg23, arg24)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has25Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Arg25 is divided by (1 + rate)^24, about 9.8497 at rate 0.1.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18, arg19, arg20,
                                       arg21, arg22, arg23, arg24, arg25)
                ' Twenty-four cash flows of 1 at rate 0.1 total about 8.9847. At rate 0 the same
                ' twenty-four give exactly 24.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has26Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' At rate 0.1 the divisor for arg26 is 1.1^25 ≈ 10.8347, so less than a tenth of a
                ' value here survives, about 9.23 percent.
                Dim arg26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Twenty-five cash flows, the last divided by (1 + rate)^25.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18, arg19, arg20,
                                       arg21, arg22, arg23, arg24, arg25,
                                       arg26)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has27Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Arg27 is divided by 1.1^26 ≈ 11.9182 at rate 0.1 and keeps about 8.39 percent of
                ' its face amount.
                Dim arg27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Twenty-six cash flows, the last divided by (1 + rate)^26.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18, arg19, arg20,
                                       arg21, arg22, arg23, arg24, arg25,
                                       arg26, arg27)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has28Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Arg28 is divided by 1.1^27 ≈ 13.11 at rate 0.1, so about 7.63 percent of a value
                ' here reaches the result.
                Dim arg28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Twenty-seven cash flows, the last divided by (1 + rate)^27.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18, arg19, arg20,
                                       arg21, arg22, arg23, arg24, arg25,
                                       arg26, arg27, arg28)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has29Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Arg29 is divided by 1.1^28 ≈ 14.421 at rate 0.1 and keeps about 6.93 percent of
                ' its face amount.
                Dim arg29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Twenty-eight cash flows, the last divided by (1 + rate)^28.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18, arg19, arg20,
                                       arg21, arg22, arg23, arg24, arg25,
                                       arg26, arg27, arg28, arg29)
                ' Twenty-eight cash flows of 1 at rate 0.1 total about 9.3066.
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has30Params() Then
                Dim target = accessor.prev.result.Obj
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
                ' Param30 is the highest parameter read anywhere in this method. Parameters
                ' past it are never parsed.
                Dim arg30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' This is the widest call: arg1 to arg30 fill every argument the spreadsheet
                ' method declares. Arg30 is divided by (1 + rate)^29, about 15.863 at rate
                ' 0.1. A script with a thirty-first parameter matches no test above.
                Dim value = target.Npv(arg1, arg2, arg3, arg4, arg5,
                                       arg6, arg7, arg8, arg9, arg10,
                                       arg11, arg12, arg13, arg14, arg15,
                                       arg16, arg17, arg18, arg19, arg20,
                                       arg21, arg22, arg23, arg24, arg25,
                                       arg26, arg27, arg28, arg29, arg30)
                ' Twenty-nine cash flows of 1 at rate 0.1 total about 9.3696, against 29 at rate
                ' 0. No branch passes more cash flows than these twenty-nine, so adding a distant
                ' period here changes a rate 0.1 total only by about 0.063 per unit.
                accessor.result = DoubleType.Result(value)
                ' This is the last assignment any branch makes. After End If the method only
                ' returns, so nothing that follows a completed branch can clear resolved again.
                accessor.resolved = True
            End If
            ' Every path reaches this line. When no test matched, it returns whatever result
            ' the accessor already held and leaves resolved as it was, so only resolved shows
            ' whether Npv ran.
            Return accessor.result
        End Function


    End Class

End Class
