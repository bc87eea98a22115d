Imports System.ComponentModel.Composition
Imports cyrevan.com
Imports cyrevan.com.microsoft.office.excel
Imports cyrevan.script
Imports cyrevan.script.common

Partial Public Class StDevResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_stdev
        Inherits ElementResolverAction

        ''' <summary>
        ''' Resolves a stdev worksheet-function call by picking the branch whose parameter count
        ''' matches exactly, from one to thirty. Each branch does the same steps: read the
        ''' application object left by the preceding element, parse its parameters left to right,
        ''' and make one StDev call with them as separate arguments. It then stores the wrapped
        ''' number in accessor.result and only afterwards marks the accessor resolved. The method
        ''' always returns accessor.result, whether or not a branch ran.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Only the first true HasNParams check runs, so a given count is reached only when
            ' every smaller-count check before it is false. With zero parameters or more than
            ' thirty, no branch runs. In that case StDev is never called, accessor.resolved keeps
            ' whatever value it had, and the method returns whatever accessor.result already held.
            ' Each count needs its own branch because the call takes that many separate positional
            ' arguments.
            If accessor.Has1Params Then
                ' The preceding element in the chain must already have resolved to the object that
                ' exposes StDev. This line reads it through prev.result.Obj without checking for
                ' Nothing, so a chain whose previous element has no result fails here, before any
                ' parameter is parsed.
                Dim app = accessor.prev.result.Obj
                ' Parsing happens before the call. If a parameter cannot be parsed, the branch
                ' stops with StDev uncalled and the accessor still unresolved. Whatever
                ' ParseAccessorParam returns is passed on as is, and no conversion to Double
                ' happens in this class.
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' StDev is the sample standard deviation: the square root of the sum of squared
                ' deviations from the mean, divided by n - 1. With one numeric value n - 1 is 0,
                ' so the worksheet function treats this as a division-by-zero error rather than
                ' returning 0. That error comes out of this call, and the next line does not run.
                ' The raw return value goes through DoubleType.Result to become the script's
                ' number.
                accessor.result = DoubleType.Result((app.StDev(num1)))
                ' Keep resolved set only after result has been assigned, in every branch. That
                ' way, if StDev or DoubleType.Result fails, the accessor stays unresolved and
                ' still holds its earlier result.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' The two-parameter branch declares its own app with Dim inside the If block, so
                ' the name is scoped to this block alone and cannot clash with the app in any
                ' other branch. Nothing survives from one call to the next: the object is read
                ' again from prev.result on every call rather than kept on the action, so a
                ' previous element that resolves to a different object on a later run is simply
                ' followed.
                Dim app = accessor.prev.result.Obj
                ' This branch reads exactly param1 and param2 and no higher-numbered param field.
                ' The count tested by Has2Params, the param fields read, and the arguments passed
                ' to StDev must stay in step. Changing one of the three without the other two
                ' would pass the wrong number of values or leave a parameter unread.
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Parameters are parsed left to right, so if param1 cannot be parsed, param2 is
                ' never parsed and the first failure is the one raised.
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Example: 1 and 3 have mean 2 and squared deviations 1 + 1 = 2. Then 2 / (2 - 1)
                ' = 2, giving √2 ≈ 1.414. Any two equal values give 0.
                accessor.result = DoubleType.Result((app.StDev(num1, num2)))
                ' Once this line runs, control leaves the whole If chain and goes straight to the
                ' return, so no later count check is evaluated. Another two-value example: 10 and
                ' 20 have mean 15 and squared deviations 25 + 25 = 50. Then 50 / 1 = 50, giving
                ' √50 ≈ 7.071.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' The previous element supplies only the object that StDev is called on. Every
                ' number comes from this accessor's own param fields, so the same chain position
                ' can compute over different values on each call.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' A non-integer example: 0.5, 1.5 and 2.5 have mean 1.5 and squared deviations 1,
                ' 0 and 1, which sum to 2. Then 2 / 2 = 1, giving 1. That is the same as for 1, 2,
                ' 3, because shifting every value by the same amount leaves the spread unchanged.
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Example: 1, 2, 3 have mean 2 and squared deviations 1, 0, 1, which sum to 2.
                ' Then 2 / 2 = 1, giving 1. Argument order never changes the result, because the
                ' mean and the squared deviations do not depend on position.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3)))
                ' The parsed values live only in the branch's local variables and are gone when
                ' the method returns. The only state this branch leaves behind is accessor.result
                ' and this flag.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' The four-parameter branch repeats the same read of the previous element's object
                ' word for word. Changing how that object is obtained means changing it in all
                ' thirty branches, not just the first, or different counts would behave
                ' differently.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' A scaling example: 20, 40, 40, 60 are the earlier four values times 10, so the
                ' result is 10 times larger. The mean is 40 and the squared deviations 400, 0, 0,
                ' 400 sum to 800. Then 800 / 3 ≈ 266.7, whose square root is about 16.33.
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Example: 2, 4, 4, 6 have mean 4 and squared deviations 4, 0, 0, 4, which sum to
                ' 8. Then 8 / 3 ≈ 2.667, giving about 1.633. Adding the same constant to every
                ' value leaves the result unchanged, and multiplying every value by k multiplies
                ' the result by |k|.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4)))
                ' Within this branch resolved is written only here, after both StDev and the
                ' DoubleType.Result wrap have returned.
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Each of these branches follows the same order: object first, then parameters one
                ' to N, then the call, then the flag. Keeping that order in every branch makes the
                ' failure behaviour the same whatever the count.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Another five-value case is four zeros and a 5. The mean is 1 and the squared
                ' deviations are 1, 1, 1, 1 and 16, which sum to 20. Then 20 / 4 = 5, giving √5 ≈
                ' 2.236. In general, n - 1 zeros plus the single value n give √n, a pattern
                ' several later branches use.
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Example: 1 through 5 have mean 3 and squared deviations 4, 1, 0, 1, 4, which sum
                ' to 10. Then 10 / 4 = 2.5, giving about 1.581. For the consecutive values 1
                ' through n the result is √(n(n + 1) / 12), which the later examples use.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5)))
                ' When this branch runs, the value returned at the end is the wrapped StDev result
                ' just stored, not the raw number from the call.
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' As in every branch, app takes whatever static type Obj has, or Object when local
                ' type inference is off, because it is declared without an As clause.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five zeros and a 6 have mean 1, and their squared deviations are five 1s and one
                ' 25, which sum to 30. Then 30 / 5 = 6, giving √6 ≈ 2.449. This matches the rule
                ' that n - 1 zeros plus n give √n.
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Example: 1 through 6 have mean 3.5 and squared deviations summing to 17.5. Then
                ' 17.5 / 5 = 3.5, giving about 1.871.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6)))
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Every higher-count branch contains all the reads of the branch below it plus one
                ' more. This branch therefore reads param1 through param6 exactly as the
                ' six-parameter branch does before it reads param7.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six zeros and a 7 have mean 1, and their squared deviations are six 1s and one
                ' 36, which sum to 42. Then 42 / 6 = 7, giving √7 ≈ 2.646. A single value far from
                ' the rest dominates the sum, because its deviation is squared.
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Example: 1 through 7 give √(56 / 12) ≈ 2.160. Seven equal values give 0, since
                ' every deviation from the mean is 0.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7)))
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' The eight-parameter branch reads the previous element's object before any
                ' parameter, like all the others.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Four 0s and four 2s in any order have mean 1, and every squared deviation is 1,
                ' so the sum is 8. Then 8 / 7 ≈ 1.143, giving about 1.069. Because the divisor is
                ' n - 1 rather than n, the result stays slightly above the typical deviation of 1.
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Example: 2, 4, 4, 4, 5, 5, 7, 9 have mean 5 and squared deviations 9, 1, 1, 1,
                ' 0, 0, 4, 16, which sum to 32. Then 32 / 7 ≈ 4.571, giving about 2.138. The
                ' repeated 4s and 5s each count as separate values.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8)))
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' The nine-parameter branch is the same pattern with one more read and one more
                ' argument.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight values of 3 plus one value of 12 have mean 36 / 9 = 4. The squared
                ' deviations are eight 1s and one 64, which sum to 72. Then 72 / 8 = 9, giving
                ' exactly 3.
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Example: 1 through 9 give √(90 / 12) = √7.5 ≈ 2.739.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9)))
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' The ten-parameter branch is reached only after nine count checks have each come
                ' back false.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Five 0s and five 2s have mean 1, and every squared deviation is 1, so the sum is
                ' 10. Then 10 / 9 ≈ 1.111, giving about 1.054. Order does not matter, so listing
                ' five 0s and then five 2s gives the same value as alternating them.
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Example: 1 through 10 give √(110 / 12) ≈ 3.028. Negative values are handled the
                ' same way: -1 through -10 give the same result, because only deviations from the
                ' mean matter.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10)))
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' The eleven-parameter branch reads the object and parameters in the same order as
                ' the smaller counts.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten zeros and an 11 have mean 1, and their squared deviations are ten 1s and one
                ' 100, which sum to 110. Then 110 / 10 = 11, giving √11 ≈ 3.317, the same result
                ' as the consecutive values 1 through 11.
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Example: 1 through 11 give √(132 / 12) = √11 ≈ 3.317.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11)))
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' From here up, every parameter still has its own line and its own local. Any new
                ' rule for how a parameter is turned into an argument has to be written into each
                ' of these lines in every branch.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Example: 1 through 12 have mean 6.5 and squared deviations summing to 143. Then
                ' 143 / 11 = 13, giving √13 ≈ 3.606, which agrees with √(n(n + 1) / 12) for n =
                ' 12.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12)))
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' The thirteen-parameter branch reads the object first, as every branch does.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve zeros and a 13 have mean 1, and their squared deviations sum to 12 + 144
                ' = 156. Then 156 / 12 = 13, giving √13 ≈ 3.606.
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Example: 1 through 13 give √(182 / 12) ≈ 3.894.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13)))
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' The fourteen-parameter branch follows the same object, parse, call, flag order.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Example: 1 through 14 have mean 7.5 and squared deviations summing to 227.5.
                ' Then 227.5 / 13 = 17.5, giving √17.5 ≈ 4.183.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14)))
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' The fifteen-parameter branch is reached only after fourteen count checks have
                ' each come back false.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Fifteen copies of one value give 0 no matter how large the value is, because
                ' every deviation from the mean is 0.
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Example: 1 through 15 give √(240 / 12) = √20 ≈ 4.472.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15)))
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' The sixteen-parameter branch rereads the object from prev.result like the
                ' others.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Eight 0s and eight 2s have mean 1, and every squared deviation is 1, so the sum
                ' is 16. Then 16 / 15 ≈ 1.067, giving about 1.033.
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Example: 1 through 16 give √(272 / 12) ≈ 4.761.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16)))
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' The seventeen-parameter branch reads the object first and has no example comment
                ' of its own.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Example: 1 through 17 have mean 9 and squared deviations summing to 408. Then
                ' 408 / 16 = 25.5, giving √25.5 ≈ 5.050.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17)))
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' The eighteen-parameter branch follows the same pattern as every other count.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Seventeen zeros and an 18 have mean 1, and their squared deviations sum to 17 +
                ' 289 = 306. Then 306 / 17 = 18, giving √18 ≈ 4.243.
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Example: 1 through 18 give √(342 / 12) = √28.5 ≈ 5.339.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18)))
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' The nineteen-parameter branch reads the object before any of its nineteen
                ' parameters.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim num19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Example: 1 through 19 have mean 10 and squared deviations summing to 570. Then
                ' 570 / 18 ≈ 31.67, giving about 5.627.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18, num19)))
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' The twenty-parameter branch repeats the same steps.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim num19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Ten 0s and ten 2s have mean 1, and the squared deviations sum to 20. Then 20 /
                ' 19 ≈ 1.053, giving about 1.026.
                Dim num20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Example: 1 through 20 give √(420 / 12) = √35 ≈ 5.916.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18, num19, num20)))
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' The twenty-one-parameter branch reads the object first, as every branch does.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim num19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim num20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim num21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Example: 1 through 21 have mean 11 and squared deviations summing to 770. Then
                ' 770 / 20 = 38.5, giving √38.5 ≈ 6.205.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18, num19, num20, num21)))
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' The twenty-two-parameter branch follows the same order as the others.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim num19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim num20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim num21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Twenty-one zeros and a 22 have mean 1, and their squared deviations sum to 21 +
                ' 441 = 462. Then 462 / 21 = 22, giving √22 ≈ 4.690.
                Dim num22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Example: 1 through 22 give √(506 / 12) ≈ 6.494.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18, num19, num20, num21, num22)))
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' The twenty-three-parameter branch reads the object before its parameters.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim num19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim num20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim num21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim num22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim num23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Example: 1 through 23 have mean 12 and squared deviations summing to 1012. Then
                ' 1012 / 22 = 46, giving √46 ≈ 6.782.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18, num19, num20, num21, num22, num23)))
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' The twenty-four-parameter branch repeats the pattern once more.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim num19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim num20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim num21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim num22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim num23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Twelve 0s and twelve 2s have mean 1, and the squared deviations sum to 24. Then
                ' 24 / 23 ≈ 1.043, giving about 1.021. The more such pairs there are, the closer
                ' the result gets to 1.
                Dim num24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Example: 1 through 24 give √(600 / 12) = √50 ≈ 7.071.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18, num19, num20, num21, num22, num23, num24)))
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' The twenty-five-parameter branch reads the object first.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim num19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim num20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim num21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim num22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim num23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim num24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Twenty-four values of 1 plus one value of 26 have mean 50 / 25 = 2. The squared
                ' deviations are twenty-four 1s and one 576, which sum to 600. Then 600 / 24 = 25,
                ' giving exactly 5.
                Dim num25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Example: 1 through 25 give √(650 / 12) ≈ 7.360.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18, num19, num20, num21, num22, num23, num24, num25)))
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' The twenty-six-parameter branch has no example comment of its own and follows
                ' the same steps.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim num19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim num20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim num21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim num22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim num23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim num24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim num25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim num26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Example: 1 through 26 have mean 13.5 and squared deviations summing to 1462.5.
                ' Then 1462.5 / 25 = 58.5, giving √58.5 ≈ 7.649.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18, num19, num20, num21, num22, num23, num24, num25, num26)))
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' The twenty-seven-parameter branch reads the object first.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim num19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim num20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim num21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim num22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim num23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim num24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim num25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim num26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Twenty-six zeros and a 27 have mean 1, and their squared deviations sum to 26 +
                ' 676 = 702. Then 702 / 26 = 27, giving √27 ≈ 5.196.
                Dim num27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Example: 1 through 27 give √(756 / 12) = √63 ≈ 7.937.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18, num19, num20, num21, num22, num23, num24, num25, num26, num27)))
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' The twenty-eight-parameter branch follows the same pattern.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim num19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim num20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim num21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim num22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim num23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim num24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim num25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim num26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim num27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Fourteen 0s and fourteen 2s have mean 1, and the squared deviations sum to 28.
                ' Then 28 / 27 ≈ 1.037, giving about 1.018.
                Dim num28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Example: 1 through 28 give √(812 / 12) ≈ 8.226.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18, num19, num20, num21, num22, num23, num24, num25, num26, num27, num28)))
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' The twenty-nine-parameter branch reads the object before its parameters.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim num19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim num20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim num21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim num22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim num23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim num24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim num25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim num26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim num27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim num28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Twenty-eight values of 1 plus one 30 have mean 58 / 29 = 2. The squared
                ' deviations sum to 28 + 784 = 812. Then 812 / 28 = 29, giving √29 ≈ 5.385.
                Dim num29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Example: 1 through 29 give √(870 / 12) = √72.5 ≈ 8.515.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18, num19, num20, num21, num22, num23, num24, num25, num26, num27, num28, num29)))
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' This last branch is reached only after all twenty-nine smaller count checks have
                ' come back false. All thirty parameters are parsed before StDev is called, so a
                ' failure in the call itself discards every parsed value.
                Dim app = accessor.prev.result.Obj
                Dim num1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim num2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim num3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim num4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim num5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim num6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim num7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim num8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim num9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim num10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim num11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim num12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim num13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim num14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim num15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim num16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim num17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim num18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim num19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim num20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim num21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim num22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim num23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim num24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim num25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim num26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim num27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim num28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim num29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Fifteen 0s and fifteen 2s have mean 1, and the squared deviations sum to 30.
                ' Then 30 / 29 ≈ 1.034, giving about 1.017.
                Dim num30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' Thirty is the most arguments the worksheet function's StDev accepts, which is
                ' why the branches stop at this count. A script with 31 or more parameters falls
                ' through every check, as described at the first branch. Example: the values 1
                ' through 30 have mean 15.5 and squared deviations summing to 2247.5; 2247.5 / 29
                ' = 77.5, giving about 8.803.
                accessor.result = DoubleType.Result((app.StDev(num1, num2, num3, num4, num5, num6, num7, num8, num9, num10, num11, num12, num13, num14, num15, num16, num17, num18, num19, num20, num21, num22, num23, num24, num25, num26, num27, num28, num29, num30)))
                ' This is the last place in the method that sets resolved. The return below runs
                ' whether or not any branch above has set it.
                accessor.resolved = True
            End If

            ' This returns the stored result rather than the StDev value itself. On an unmatched
            ' count it returns the accessor's previous result, so accessor.resolved is the only
            ' signal this method leaves to tell a computed value from a leftover one.
            Return accessor.result
        End Function
    End Class

End Class
