Imports cyrevan.script.common

Partial Public Class MultiNomialResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_multinomial
        Inherits ElementResolverAction

        ''' <summary>
        ''' Runs the spreadsheet MULTINOMIAL function for a script call with 1 to 30 arguments.
        ''' There is one branch per argument count because swi is typed As Object, which makes
        ''' swi.MultiNomial a late-bound call. Its argument list is fixed where it is written,
        ''' so each branch passes exactly N values with no trailing empty ones. A call with no
        ''' arguments, or with more than 30, matches no branch. In that case result and resolved
        ''' stay as they came in, and the old result is returned. Worked value: MULTINOMIAL(2,
        ''' 3, 4) = 9! / (2! * 3! * 4!) = 362880 / 288 = 1260.
        ''' </summary>
        Public Overrides Function Execute(resolver As script.common.IElementResolver, scope As script.common.Scope, context As script.common.ElementContext, accessor As script.common.ElementAccessor) As Object
            'Execute this "multinomial" on the [WorksheetFunction] Interface
            If accessor.Has1Params Then
                ' These are declared inside the branch, so the names are scoped to this block
                ' and every branch can reuse swi and p1 without a clash. All of them are
                ' Object, so both the call and its arguments go through late binding.
                Dim swi, p1 As Object
                ' The preceding element of the expression must already have resolved to the
                ' WorksheetFunction object. If prev or its result is Nothing, this line throws
                ' a NullReferenceException before any argument is parsed.
                swi = accessor.prev.result.Obj
                ' All arguments are parsed before the call, in script order. If parsing any of
                ' them throws, MultiNomial is never called and the accessor stays unresolved.
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' This call is late-bound because swi is an Object. The member is looked up at
                ' run time, so this file only compiles with Option Strict Off. An object that
                ' has no MultiNomial member fails here with a MissingMemberException rather
                ' than at build time. Any error raised for the values also surfaces as an
                ' exception from this line, before result or resolved change. A single
                ' non-negative whole number gives 1, since n! / n! = 1.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1))
                ' This is set only after the result has been stored. A throw from the call or
                ' from DoubleType.Result therefore leaves resolved as it was.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' This branch is reached only when Has1Params was false. The tests run from 1
                ' upward and the first true one picks the branch.
                Dim swi, p1, p2 As Object
                swi = accessor.prev.result.Obj
                ' p1 is parsed before p2. If parsing param2 throws, the value already held in p1
                ' is lost with the local, and nothing on the accessor has been written yet.
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' param2 must feed p2 and nothing else. If param1 fed both slots, the script call
                ' MULTINOMIAL(2, 3) would compute MULTINOMIAL(2, 2) = 4! / (2! * 2!) = 24 / 4 = 6
                ' instead of 10.
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' MULTINOMIAL(2, 3) = 5! / (2! * 3!) = 120 / 12 = 10, the same as the binomial
                ' coefficient 5 choose 2.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2))
                ' The If block ends after this line, so control goes straight to the Return. That
                ' hands back the result stored one line above, with resolved now True.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' Four locals serve three arguments: swi holds the object the call goes to, and p1
                ' to p3 hold one parsed value each. Each later branch keeps this shape, so N
                ' arguments need N plus one names.
                Dim swi, p1, p2, p3 As Object
                ' Within a branch, the current accessor's own result is only written and never
                ' read. The only earlier value this branch reads is the result of the preceding
                ' element, reached through prev.
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' MULTINOMIAL(2, 2, 2) = 6! / (2! * 2! * 2!) = 720 / 8 = 90. MULTINOMIAL(3, 3, 3)
                ' = 9! / (3!)^3 = 362880 / 216 = 1680.
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Worked value: MULTINOMIAL(1, 2, 3) = 6! / (1! * 2! * 3!) = 720 / 12 = 60.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3))
                ' This method only ever sets resolved to True, never back to False. A flag left
                ' True by an earlier evaluation of the same accessor is not cleared here.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim swi, p1, p2, p3, p4 As Object
                ' The call target is fetched the same way in each branch. Only the number of
                ' values later handed to its MultiNomial member differs between branches.
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' MULTINOMIAL(1, 2, 3, 4) = 10! / (1! * 2! * 3! * 4!) = 3628800 / 288 = 12600. If
                ' param3 were also parsed into p4, the call would see (1, 2, 3, 3) and return 9! /
                ' 72 = 5040.
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The argument list must match the branch: Has4Params pairs with param1 to
                ' param4 and four values here. Any branch added or edited has to keep the
                ' test, the parsed parameters and the call arguments at the same count.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4))
                ' Nothing else runs in this branch after the flag is set, so Execute moves on to
                ' the Return with the four-argument value in place.
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Six locals are declared for five arguments. The Dim, the five parse lines and
                ' the five values in the call below all have to count the same five.
                Dim swi, p1, p2, p3, p4, p5 As Object
                swi = accessor.prev.result.Obj
                ' ParseAccessorParam is called on ScriptUtils with one raw parameter at a time and
                ' returns an Object. Each argument is therefore converted on its own, without
                ' reference to the other arguments of the call.
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' MULTINOMIAL(2, 2, 2, 2, 2) = 10! / (2!)^5 = 3628800 / 32 = 113400.
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five arguments of 1 give 5! / (1! ^ 5) = 120. In general, N ones give N!.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5))
                ' When this line runs, result already holds the five-argument value, because the
                ' assignment above completed without throwing.
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim swi, p1, p2, p3, p4, p5, p6 As Object
                ' The target is looked up before any of the six parameters is parsed. When both
                ' the accessor chain and a parameter are bad, the error from the chain is the one
                ' that surfaces.
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' MULTINOMIAL(2, 2, 2, 2, 2, 2) = 12! / 2^6 = 479001600 / 64 = 7484400.
                ' MULTINOMIAL(0, 0, 0, 0, 2, 2) = 4! / (2! * 2!) = 6.
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Zeros do not change the value, since 0! = 1. For example, MULTINOMIAL(0, 0,
                ' 0, 0, 0, 3) = 3! / 3! = 1.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6))
                ' Reaching this line means the six-argument call returned normally and
                ' DoubleType.Result did not throw on its value.
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7 As Object
                ' Each branch reads prev.result.Obj for itself, but only one branch runs per call
                ' to Execute. The chain is therefore read once per evaluation.
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' MULTINOMIAL(2, 1, 1, 1, 1, 1, 1) = 8! / 2! = 40320 / 2 = 20160. Raising one of
                ' seven ones to 2 adds one to the total and divides by 2!.
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Reordering the arguments does not change the value, because the factorials
                ' in the denominator are simply multiplied. The values are still passed in
                ' script order.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7))
                ' Only the branch that matched sets resolved. The parse calls and the MultiNomial
                ' call of the other twenty-nine branches never run on this evaluation.
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8 As Object
                ' The call below is late-bound, so the member named MultiNomial that runs is
                ' chosen by the runtime type of the object read here. Nothing declared in this
                ' class makes that choice.
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Eight values of 2 give 16! / 2^8 = 20922789888000 / 256 = 81729648000.
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight ones give 8! = 40320.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8))
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' This Dim names ten locals. p9 is the highest argument name in use, so the parse
                ' lines run from param1 to param9 and stop there.
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Nine values of 2 give 18! / 2^9 = 6402373705728000 / 512 = 12504636144000.
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Nine ones give 9! = 362880, while MULTINOMIAL(9) = 1. Splitting the same
                ' total into more parts raises the value.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9))
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Eleven locals serve ten arguments. From here on, each Dim line grows by exactly
                ' one name per branch.
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Ten values, one of them 10 and nine of them 0, give 10! / 10! = 1. That matches
                ' MULTINOMIAL(10) with one argument, because each 0! in the denominator is 1.
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten ones give 10! = 3628800.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10))
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11 As Object
                ' Execute does not resolve the preceding element itself; it only reads the result
                ' that element already stored. That element must have been evaluated before this
                ' accessor runs.
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Nine zeros and two ones give 2! / (1! * 1!) = 2. When zeros are present, only
                ' the nonzero values decide the result.
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Eleven ones give 11! = 39916800.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11))
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12 As Object
                swi = accessor.prev.result.Obj
                ' Parsing starts at param1 even with twelve parameters. There is no loop or array
                ' here, so each accessor parameter is reached through its own named property.
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Ten zeros plus 3 and 2 give 5! / (3! * 2!) = 120 / 12 = 10, the same as
                ' MULTINOMIAL(3, 2) in the two-argument branch.
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' The value is handed on as a double by DoubleType.Result. Twelve ones give
                ' 12! = 479001600, still inside the Integer range.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12))
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13 As Object
                ' The chain is walked in three steps: prev, then its result, then Obj. Both prev
                ' and its result must be set before the parse lines below can start.
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Thirteen values of 2 give 26! / 2^13, about 4.9e22.
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Thirteen ones give 13! = 6227020800. That is already above 2147483647, the
                ' largest Integer, so narrowing this result to Integer would overflow.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13))
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fifteen names serve fourteen arguments. The extra name, swi, is never passed as
                ' an argument; it is the object the call is made on.
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Seven 2s and seven 0s give 14! / 2^7 = 87178291200 / 128 = 681080400.
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Fourteen ones give 14! = 87178291200.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14))
                ' The result is stored only after the worksheet function has received all fourteen
                ' values at once. No partial value is written for the first few arguments.
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Fifteen 3s would total 45 and give 45! / 6^15, about 2.5e44. That is large, but
                ' still well inside the double range.
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Five 3s and ten 0s give 15! / (3!)^5 = 1307674368000 / 7776 = 168168000.
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Fifteen ones give 15! = 1307674368000.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15))
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Four 4s and twelve 0s give 16! / (4!)^4 = 20922789888000 / 331776 = 63063000.
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Sixteen ones give 16! = 20922789888000.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16))
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17 As Object
                ' The object is fetched through the same three-step path as in the first branch. A
                ' change to how the preceding element exposes its object therefore has to be made
                ' in all thirty branches.
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Sixteen 1s and one 0 give 16!, not 17!, because the 0 adds nothing to the total.
                ' One 17 with sixteen 0s gives 17! / 17! = 1.
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Seventeen ones give 17! = 355687428096000.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17))
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' The branch is picked by how many arguments the script call has, not by their
                ' values. Eighteen zeros still land here and give 0! / (0!)^18 = 1.
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Eighteen ones give 18! = 6402373705728000. This is still below 2^53 =
                ' 9007199254740992, and every whole number up to that point is exact in a
                ' double.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18))
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' By the time the call below runs, all nineteen parses have finished. A value that
                ' the worksheet function rejects is reported only after the whole argument list
                ' has been converted.
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Nineteen ones give 19! = 121645100408832000, which is above 2^53. Past that
                ' point not every whole number fits in a double, so large results can come
                ' back rounded.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19))
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty-one names serve twenty arguments. This branch and the ones after it
                ' differ from each other only in how many names, parse lines and call values they
                ' carry.
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Ten 2s and ten 0s give 20! / 2^10 = 2432902008176640000 / 1024 =
                ' 2375880867360000. That result is below 2^53, even though 20! itself is above it.
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Twenty ones give 20! = 2432902008176640000. That still fits in a Long, whose
                ' largest value is 9223372036854775807.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20))
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Seven 3s and fourteen 0s give 21! / 6^7 = 51090942171709440000 / 279936 =
                ' 182509367040000.
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Twenty-one ones give 21!, about 5.1e19. That is above the largest Long, so
                ' this range of results can only be carried as a double.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21))
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Eleven 2s and eleven 0s give 22! / 2^11, about 5.5e17.
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Twenty-two ParseAccessorParam calls run before the single call on swi. A
                ' failure in any of them means the worksheet object is never asked for a
                ' value.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22))
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-four names serve twenty-three arguments. The parse lines below use param1
                ' to param23, and the call lists p1 to p23 in the same order.
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Twenty-one 0s plus 22 and 1 give 23! / 22! = 23. Folding the 1 into the 22 to
                ' make a single 23 drops the value to 1.
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' The whole evaluation for this count is one call on swi. Nothing is computed
                ' locally, so the value and any error for bad input come from the worksheet
                ' function itself.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23))
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Twelve 2s and twelve 0s give 24! / 2^12, about 1.5e20.
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' The locals declared in this branch are not visible to the other branches. A
                ' value parsed here cannot leak into a different argument count.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24))
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Five 5s and twenty 0s give 25! / (5!)^5 = 25! / 24883200000, about 6.2e14.
                p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' The order of assignment, p1 first through p25 last, is the order in which
                ' the script arguments are parsed.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25))
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' These twenty-six Object values are passed late-bound, so the number of values is
                ' not checked when the code is built. A call listing only twenty-five of them
                ' would still build, and the value would simply leave out the missing argument.
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Thirteen 2s and thirteen 0s give 26! / 2^13, about 4.9e22. That is the same
                ' value as thirteen 2s in the thirteen-argument branch, because the zeros change
                ' nothing.
                p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Twenty-six ones give 26!, about 4.03e26. That is still far inside the double
                ' range, whose largest finite value is about 1.8e308.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26))
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Nine 3s and eighteen 0s give 27! / 6^9 = 27! / 10077696, about 1.08e21.
                p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' This branch is reached only after every test from Has1Params to Has26Params
                ' has been false.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27))
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Fourteen 2s and fourteen 0s give 28! / 2^14, about 1.86e25.
                p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Each parameter goes through the same ParseAccessorParam step. No argument is
                ' passed to the call in raw form.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28))
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Twenty-seven 1s, one 2 and one 0 total 29 and give 29! / 2!, about 4.4e30. That
                ' is half of what twenty-nine ones give.
                p29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Twenty-nine ones give 29!, about 8.84e30.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29))
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' Thirty-one names are declared here: swi and p1 to p30. This is the widest Dim in
                ' the method.
                Dim swi, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30 As Object
                swi = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                p29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Ten 3s and twenty 0s give 30! / 6^10 = 30! / 60466176, about 4.39e24. Thirty
                ' zeros give 1.
                p30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' Thirty is the highest argument count handled. A 31st argument needs its own
                ' ElseIf with a matching test, param31, and one more value in the call.
                ' Without that, such a call falls through to the return with resolved
                ' unchanged. Thirty ones give 30!, about 2.65e32.
                accessor.result = DoubleType.Result(swi.MultiNomial(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30))
                ' After the thirty-argument branch sets the flag, control leaves the If block and
                ' reaches the same Return as every other branch.
                accessor.resolved = True
            End If
            ' This is returned on every path, including when no branch matched. In that case
            ' it is whatever accessor.result held before the call, and resolved was not
            ' touched. The returned value alone therefore does not show whether MULTINOMIAL
            ' ran; resolved does.
            Return accessor.result
        End Function
    End Class

End Class
