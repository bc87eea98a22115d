Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Partial Public Class VarPResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_varp
        Inherits ElementResolverAction
        ''' <summary>
        ''' Calls VarP on the object left by the previous step, passing between 1 and 30 parsed
        ''' script arguments, wraps the answer with DoubleType.Result and marks the step resolved.
        ''' There are 30 branches because a late-bound call sends exactly the arguments written at
        ''' its call site, so each argument count needs its own call. An accessor reporting zero
        ''' arguments, or more than 30, matches no branch. In that case nothing is parsed or called,
        ''' resolved is not touched, and whatever accessor.result already held is returned.
        ''' </summary>
        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The tests run from 1 upward and the first true one wins. If more than one HasNParams
            ' could be true for the same accessor, the lowest count would be used. New branches
            ' must therefore keep this ascending order, or a larger count can never be reached.
            If accessor.Has1Params Then
                ' The previous step's object is read before any argument is parsed. If prev or
                ' prev.result is Nothing, the NullReferenceException is raised here, before any
                ' parsing work is done.
                Dim obj1 = accessor.prev.result.Obj
                ' Arguments are parsed in index order. If a parse throws, later arguments are
                ' never parsed, VarP is not called, and both result and resolved keep the values
                ' they had before this call.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' This is a late-bound call, so the member name and the argument count are checked
                ' only at run time. If the object has no VarP accepting this many arguments, the
                ' failure appears here rather than at compile time. With a single value the
                ' population variance is 0, because that value is its own mean. If the argument is
                ' a range or an array, Excel takes the variance over all of its values, so one
                ' argument can still give a non-zero answer.
                Dim r1 = obj1.VarP(param1)
                ' The value is stored before resolved is set. If the call above throws, or the
                ' wrapping throws, resolved is never set by this branch, so a failed step is not
                ' marked done.
                accessor.result = DoubleType.Result(r1)
                ' Every branch ends with these two assignments in this order. A new branch should
                ' keep that order so the flag never precedes a stored value.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' Each ElseIf block is its own scope, which is why param1 and the following names
                ' can be declared again in every branch. The numbered obj and r names only need to
                ' be distinct inside their own block.
                Dim obj2 = accessor.prev.result.Obj
                ' ParseAccessorParam receives accessor.param1, and its return value goes unchanged
                ' into the VarP call below. Nothing between the parse and the call checks its type
                ' or converts it, so whatever the parser produces is exactly what Excel receives
                ' as the first argument.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The index on each accessor member must match the position it takes in the VarP
                ' call, with no gaps or repeats. VarP pools its arguments, so reading param1 twice
                ' would not raise an error but would count one value twice. In that case 2 and 2
                ' give 0, where 2 and 4 give 1.
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Worked example: for 2 and 4 the mean is 3, the squared deviations are 1 and 1,
                ' and the variance is 2 / 2 = 1. VarP divides by the count, not by the count minus
                ' one, so the sample variance of the same values would be 2.
                Dim r2 = obj2.VarP(param1, param2)
                ' r2 is typed Object because a late-bound call returns Object, so
                ' DoubleType.Result receives Excel's answer with no conversion at this point. How
                ' that answer becomes a script number is decided inside DoubleType.Result, the
                ' same way for every argument count.
                accessor.result = DoubleType.Result(r2)
                ' This method only ever sets resolved to True, never to False. If an earlier run
                ' already set it, a later run that throws or matches no branch leaves it True. The
                ' flag therefore shows that some run finished, not that this one did.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' The previous step's object is read again here rather than once above the If.
                ' Every branch therefore has the same precondition on prev that the one-argument
                ' branch has.
                Dim obj3 = accessor.prev.result.Obj
                ' The same figure can be reached another way, as the mean of the squares minus the
                ' square of the mean. For 1, 2 and 3 that is 14 / 3 − 4 ≈ 0.6667, which agrees
                ' with the worked example further down.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Adding a value equal to the mean lowers the population variance, because the
                ' count grows while the sum of squared deviations does not. 1, 2, 2 and 3 give 2 /
                ' 4 = 0.5, against ≈ 0.6667 for 1, 2 and 3.
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Small spreads give small results. 1, 1 and 2 have mean 4 / 3 and squared
                ' deviations 1/9, 1/9 and 4/9, so the variance is (6 / 9) / 3 = 2 / 9 ≈ 0.2222.
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Worked example: for 1, 2 and 3 the mean is 2, the squared deviations are 1, 0
                ' and 1, and the variance is 2 / 3 ≈ 0.6667. Shifting every value by the same
                ' amount leaves the result unchanged, so 11, 12 and 13 also give ≈ 0.6667.
                Dim r3 = obj3.VarP(param1, param2, param3)
                ' accessor.result is overwritten, not combined. Whatever an earlier Execute stored
                ' on this accessor is replaced by this branch's value, so a rerun with new
                ' arguments never mixes old and new answers.
                accessor.result = DoubleType.Result(r3)
                ' If resolved reads False once this call returns, no branch reached its end on
                ' this run. Either the argument count matched none of the thirty tests, or an
                ' exception left the method before this assignment.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' With four or more arguments the cost is still one COM round trip. All values go
                ' to Excel in a single call, and the variance is not built up step by step here.
                Dim obj4 = accessor.prev.result.Obj
                ' Negative values are handled like any others, because only distances from the
                ' mean count. −1 and 1 have mean 0 and variance 1, which is the same result as 9
                ' and 11, or as 2 and 4.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Four parses run before Excel is reached. The values already parsed live only in
                ' this block's locals, so if the parse of param4 throws, the first three are
                ' discarded and nothing reaches the accessor.
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Worked example: for 1, 2, 3 and 4 the mean is 2.5, the squared deviations sum to
                ' 2.25 + 0.25 + 0.25 + 2.25 = 5, and the variance is 5 / 4 = 1.25. The sample
                ' variance of the same values would be 5 / 3 ≈ 1.6667.
                Dim r4 = obj4.VarP(param1, param2, param3, param4)
                accessor.result = DoubleType.Result(r4)
                ' Once a branch has been entered, no later HasNParams test is evaluated. After
                ' this line runs, control goes straight to the Return at the end of the method.
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' The order in which arguments are passed does not change the variance. Their
                ' order still decides which bad argument's parse failure is seen first.
                Dim obj5 = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Duplicated values count as many times as they are passed. 1, 1 and 3 give mean 5
                ' / 3 and variance (4/9 + 4/9 + 16/9) / 3 = 8 / 9 ≈ 0.8889, while 1 and 3 alone
                ' give 1.
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Worked example: five equal values such as 10, 10, 10, 10 and 10 give 0, because
                ' every deviation from the mean is 0.
                Dim r5 = obj5.VarP(param1, param2, param3, param4, param5)
                ' A variance of 0, as in the five-equal-values example, is an ordinary answer
                ' here. It is wrapped and stored like any other, and the step is still marked
                ' resolved.
                accessor.result = DoubleType.Result(r5)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' The result is stored through DoubleType.Result for every argument count, so
                ' later steps see the same number type whichever branch ran.
                Dim obj6 = accessor.prev.result.Obj
                ' The standard deviation is the square root of this result. The 1 to 6 example
                ' below has variance ≈ 2.9167, so its population standard deviation is about
                ' 1.7078.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' The six parse calls, the six arguments in the call and the suffix 6 on obj and r
                ' all follow Has6Params. If these drift apart, the call either fails at run time
                ' or uses a different number of values without any error, because the late-bound
                ' call sends exactly what is written.
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Worked example: for 1 to 6 the mean is 3.5, the squared deviations sum to 17.5,
                ' and the variance is 17.5 / 6 ≈ 2.9167. Multiplying every value by 2 multiplies
                ' the result by 4, because the result is in squared units.
                Dim r6 = obj6.VarP(param1, param2, param3, param4, param5, param6)
                accessor.result = DoubleType.Result(r6)
                ' Each branch keeps its own copy of these two closing assignments. Editing them in
                ' one branch changes only that argument count and leaves the other twenty-nine
                ' untouched.
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' If prev.result exists but its Obj is Nothing, this line still succeeds. The
                ' late-bound VarP call on Nothing is what fails, and it does so only after all
                ' seven arguments have been parsed.
                Dim obj7 = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' For 1 to n the mean is (n + 1) / 2, so for 1 to 7 it is 4. The squared
                ' deviations 9, 4, 1, 0, 1, 4 and 9 sum to 28, and 28 / 7 gives the 4 quoted
                ' below.
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Worked example: for the consecutive integers 1 to n the population variance is
                ' (n² − 1) / 12. For 1 to 7 that is 48 / 12 = 4.
                Dim r7 = obj7.VarP(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = DoubleType.Result(r7)
                ' When another accessor's prev refers to this one, its Execute reads this
                ' accessor's result field, as this method does at its start. The value stored just
                ' above is therefore what that step receives.
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Nothing is cached between steps. Every branch reads prev.result.Obj at the time
                ' Execute runs.
                Dim obj8 = accessor.prev.result.Obj
                ' The eight-value example below has a whole-number mean of 5, so every squared
                ' deviation is an integer and the result of 4 is exact. With a mean that is not a
                ' whole number, such as 7 / 3 for 1, 2 and 4, the result is a repeating fraction,
                ' 14 / 9 ≈ 1.5556.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Converting to the sample variance needs only the factor n / (n − 1). For the
                ' example below that is 4 × 8 / 7 ≈ 4.571, which matches dividing the sum of 32 by
                ' 7.
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Worked example: for 2, 4, 4, 4, 5, 5, 7 and 9 the mean is 5, the squared
                ' deviations are 9, 1, 1, 1, 0, 0, 4 and 16, and these sum to 32. The variance is
                ' 32 / 8 = 4, while the sample variance would be 32 / 7 ≈ 4.571.
                Dim r8 = obj8.VarP(param1, param2, param3, param4, param5, param6, param7, param8)
                ' The square root of the stored result is the population standard deviation. For
                ' the eight-value example above it is exactly 2.
                accessor.result = DoubleType.Result(r8)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Each run reads accessor.prev itself, so the accessor must already be linked to
                ' the step whose object offers VarP before Execute is called. This method uses
                ' that link but neither walks nor checks it.
                Dim obj9 = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' For 1 to 9 the mean is 5, and the squared deviations 16, 9, 4, 1, 0, 1, 4, 9 and
                ' 16 sum to 60. Dividing 60 by 9 gives ≈ 6.6667, which agrees with the formula
                ' below.
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Worked example: for 1 to 9 the result is (81 − 1) / 12 ≈ 6.6667.
                Dim r9 = obj9.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = DoubleType.Result(r9)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' If Excel raises an error for these arguments, for example when there is nothing
                ' numeric to average, the exception leaves Execute at the call. No result is
                ' stored for this step.
                Dim obj10 = accessor.prev.result.Obj
                ' Parse errors surface before Excel is called, and Excel errors only after all ten
                ' parses have succeeded. The two kinds never occur in the same run.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' An outlier pulls the mean as well as adding its own deviation. In the example
                ' below the mean moves from 1 to 1.9, so each of the nine 1s contributes 0.81
                ' instead of 0.
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Worked example: one outlier dominates the result. For nine 1s and one 10 the
                ' mean is 1.9, and the squared deviations are 9 × 0.81 = 7.29 plus 65.61. The
                ' variance is 72.9 / 10 = 7.29.
                Dim r10 = obj10.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                ' Without the outlier, nine equal values would have variance 0. The single 10
                ' therefore accounts for the whole 7.29 stored here.
                accessor.result = DoubleType.Result(r10)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Adding a constant to every argument changes the mean but not the result. 101 to
                ' 111 give the same 10 as 1 to 11 in the example below.
                Dim obj11 = accessor.prev.result.Obj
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
                ' For 1 to 11 the mean is 6, and the squared deviations sum to 2 × (1 + 4 + 9 + 16
                ' + 25) = 110. Dividing 110 by 11 gives the 10 quoted below.
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Worked example: for 1 to 11 the result is (121 − 1) / 12 = 10.
                Dim r11 = obj11.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
                ' The sample form for the same eleven values would be 10 × 11 / 10 = 11. A result
                ' of 11 for 1 to 11 would therefore point to the wrong divisor rather than to a
                ' wrong argument.
                accessor.result = DoubleType.Result(r11)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' The (n² − 1) / 12 rule used in these examples holds for consecutive integers
                ' only. With a step of 2, as in 2, 4, … 24, the result is multiplied by 4, giving
                ' ≈ 47.6667 instead of ≈ 11.9167.
                Dim obj12 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 12 the result is (144 − 1) / 12 ≈ 11.9167.
                Dim r12 = obj12.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)
                accessor.result = DoubleType.Result(r12)
                ' The Return after End If hands back this same field, so the caller receives r12
                ' as wrapped by DoubleType.Result, not the raw answer from Excel.
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Every branch repeats its own full list of parses rather than sharing one. A
                ' change to how an argument is parsed must be made in all thirty blocks, or some
                ' counts will behave differently from others.
                Dim obj13 = accessor.prev.result.Obj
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
                ' For 1 to 13 the mean is 7, and the squared deviations sum to 2 × (1 + 4 + 9 + 16
                ' + 25 + 36) = 182. Dividing 182 by 13 gives 14.
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Worked example: for 1 to 13 the result is (169 − 1) / 12 = 14.
                Dim r13 = obj13.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13)
                accessor.result = DoubleType.Result(r13)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' For values split evenly between two numbers a and b, the result is ((b − a) /
                ' 2)². So 0 and 1 give 0.25, as in the example below, and 0 and 10 would give 25.
                Dim obj14 = accessor.prev.result.Obj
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
                ' Worked example: for seven 0s and seven 1s the mean is 0.5, every squared
                ' deviation is 0.25, and the variance is 0.25.
                Dim r14 = obj14.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14)
                ' For seven 0s and seven 1s, the stored 0.25 has a square root of 0.5, which is
                ' the distance of every value from the mean.
                accessor.result = DoubleType.Result(r14)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen arguments mean fifteen ParseAccessorParam calls in a row. If one throws,
                ' the rest are skipped, but every parse before it has already run.
                Dim obj15 = accessor.prev.result.Obj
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
                ' The sample variance of 1 to 15 would be ≈ 18.6667 × 15 / 14 = 20. That contrast
                ' helps when checking that this call divides by the count.
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Worked example: for 1 to 15 the result is (225 − 1) / 12 ≈ 18.6667.
                Dim r15 = obj15.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15)
                accessor.result = DoubleType.Result(r15)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' For 1 to 16 the mean is 8.5 and the sum of squares is 1496. The mean of the
                ' squares, 93.5, minus 8.5² = 72.25 gives the 21.25 quoted below.
                Dim obj16 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 16 the result is (256 − 1) / 12 = 21.25.
                Dim r16 = obj16.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16)
                ' For 1 to 16 the sample variance would be 21.25 × 16 / 15 ≈ 22.6667, while this
                ' call stores the population figure of 21.25.
                accessor.result = DoubleType.Result(r16)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' The 1 to 17 example yields a whole number, 24, but it is still passed to
                ' DoubleType.Result exactly as it comes from Excel. No branch rounds or truncates
                ' its answer.
                Dim obj17 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 17 the result is (289 − 1) / 12 = 24.
                Dim r17 = obj17.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17)
                accessor.result = DoubleType.Result(r17)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Dividing every value by 10 divides the result by 100, because the result is in
                ' squared units. 0.1 to 1.8 would give ≈ 0.2692, against ≈ 26.9167 for 1 to 18.
                Dim obj18 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 18 the result is (324 − 1) / 12 ≈ 26.9167.
                Dim r18 = obj18.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18)
                accessor.result = DoubleType.Result(r18)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Repeating a whole list leaves the result unchanged. 1 to 5 passed twice as ten
                ' arguments gives 2, the same as 1 to 5 passed once, because both the mean and the
                ' average squared deviation stay the same.
                Dim obj19 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 19 the result is (361 − 1) / 12 = 30.
                Dim r19 = obj19.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19)
                ' The result of 30 for 1 to 19 gives a population standard deviation of about
                ' 5.4772.
                accessor.result = DoubleType.Result(r19)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Each further consecutive value raises the result by (2n + 1) / 12, where n is
                ' the previous count. Going from 1 to 19 to 1 to 20 adds 39 / 12 = 3.25, taking
                ' the result from 30 to 33.25.
                Dim obj20 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 20 the result is (400 − 1) / 12 = 33.25.
                Dim r20 = obj20.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20)
                accessor.result = DoubleType.Result(r20)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' The twenty-one parsed values exist only inside this block. Nothing from this
                ' branch outlives the call except what is written to accessor.result and
                ' accessor.resolved.
                Dim obj21 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 21 the result is (441 − 1) / 12 ≈ 36.6667.
                Dim r21 = obj21.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21)
                accessor.result = DoubleType.Result(r21)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' The sample variance of 1 to 22 would be 40.25 × 22 / 21 ≈ 42.1667. The gap
                ' between the two forms shrinks as the count grows, from a factor of 2 with two
                ' values to 22 / 21 here.
                Dim obj22 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 22 the result is (484 − 1) / 12 = 40.25.
                Dim r22 = obj22.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22)
                accessor.result = DoubleType.Result(r22)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' A zero argument is a value like any other and is counted. 0 and 2 have mean 1
                ' and variance 1, whereas 2 on its own gives 0.
                Dim obj23 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 23 the result is (529 − 1) / 12 = 44.
                Dim r23 = obj23.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23)
                accessor.result = DoubleType.Result(r23)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' For numeric arguments the result cannot be negative, since it is an average of
                ' squares. It is 0 only when all values are equal.
                Dim obj24 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 24 the result is (576 − 1) / 12 ≈ 47.9167.
                Dim r24 = obj24.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24)
                accessor.result = DoubleType.Result(r24)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' For 1 to 25 the result is 52, so the population standard deviation is about
                ' 7.2111.
                Dim obj25 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 25 the result is (625 − 1) / 12 = 52.
                Dim r25 = obj25.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25)
                accessor.result = DoubleType.Result(r25)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Before this test is reached, the twenty-five earlier HasNParams tests have all
                ' been read and found False. Higher counts therefore do more tests before any
                ' parsing starts.
                Dim obj26 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 26 the result is (676 − 1) / 12 = 56.25.
                Dim r26 = obj26.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26)
                accessor.result = DoubleType.Result(r26)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' For 1 to 27 the mean is 14, and the squared deviations sum to 2 × (1² + 2² + … +
                ' 13²) = 2 × 819 = 1638. Dividing 1638 by 27 gives ≈ 60.6667.
                Dim obj27 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 27 the result is (729 − 1) / 12 ≈ 60.6667.
                Dim r27 = obj27.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27)
                accessor.result = DoubleType.Result(r27)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Moving from 28 to 29 consecutive values raises the result by (2 × 28 + 1) / 12 =
                ' 4.75. That is the step from 65.25 here to 70 in the next branch.
                Dim obj28 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 28 the result is (784 − 1) / 12 = 65.25.
                Dim r28 = obj28.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28)
                ' For 1 to 28, the square root of the stored 65.25 is about 8.0777.
                accessor.result = DoubleType.Result(r28)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Comparing neighbouring branches is a quick check that every argument reaches the
                ' call. 1 to 29 gives 70, while the same list without its last value gives 65.25,
                ' the 28-value answer.
                Dim obj29 = accessor.prev.result.Obj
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
                ' Worked example: for 1 to 29 the result is (841 − 1) / 12 = 70.
                Dim r29 = obj29.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29)
                accessor.result = DoubleType.Result(r29)
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' This is the largest count handled here. An accessor with more arguments falls
                ' through every branch and leaves the step unresolved by this call.
                Dim obj30 = accessor.prev.result.Obj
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
                ' param30 is the highest accessor member this method reads. No member beyond it is
                ' read anywhere in Execute.
                Dim param30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' Worked example: for 1 to 30 the result is (900 − 1) / 12 ≈ 74.9167. Thirty
                ' arguments is the most the WorksheetFunction.VarP signature declares, so this is
                ' the upper bound of the call as well as of this file.
                Dim r30 = obj30.VarP(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29, param30)
                ' With 1 to 30 the stored value is ≈ 74.9167, and its square root, the population
                ' standard deviation, is about 8.6554.
                accessor.result = DoubleType.Result(r30)
                ' After this assignment the If chain ends, and the Return below hands back the
                ' value stored one line earlier.
                accessor.resolved = True
            End If
            ' Returns the value just stored, or, when no branch matched, whatever accessor.result
            ' already held. The return value alone does not show which of these happened.
            Return accessor.result
        End Function
    End Class
End Class
