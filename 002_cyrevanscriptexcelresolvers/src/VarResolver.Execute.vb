Imports cyrevan.script.common
Imports cyrevan.script.excel.common
Imports cyrevan.script.excel.def

Partial Public Class [VarResolver]
    Inherits [AbstractExcelResolver]


    Partial Public Class action_worksheetfunction_var
        Inherits ElementResolverAction

        ''' <summary>
        ''' Runs the worksheet function VAR on the object held by the previous accessor in the
        ''' chain. The script may pass 1 to 30 arguments, and each count has its own branch.
        ''' Each branch parses exactly that many parameters and forwards them one to one.
        ''' Excel's Var takes a required first argument and optional ones up to the thirtieth,
        ''' so the unused trailing arguments are left out instead of being passed empty.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A lone numeric argument makes Excel divide by n-1 = 0, which gives VAR's #DIV/0!
            ' case. A single argument that stands for a range can still hold many values.
            If accessor.Has1Params Then
                ' The target is read only after a count has matched. A call with zero or more
                ' than 30 parameters never touches prev.
                Dim target = accessor.prev.result.Obj
                ' Parameters are parsed before Var is called. If parsing fails, result and
                ' resolved keep the values they had on entry.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Var runs inside Excel. If it fails, the two assignments below are skipped
                ' and the accessor stays unresolved.
                Dim r = target.Var(p1)
                ' result is stored before resolved is set. Once resolved is True, the accessor
                ' always holds this call's value.
                accessor.result = DoubleType.Result(r)
                ' Set only after a successful call, so the flag never marks a failed or
                ' skipped evaluation.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' With two values Excel can return a number: VAR(1, 3) has mean 2, squared
                ' deviations 1 + 1 = 2, and 2 / (2 - 1) = 2.
                Dim target = accessor.prev.result.Obj
                ' Parameters are parsed in script order, so pN always lines up with paramN.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Each parsed value goes to Var exactly as ScriptUtils.ParseAccessorParam returns
                ' it. This method does not check, convert or compare the values, so what Excel
                ' receives depends only on that helper and on what the script wrote in param1 and
                ' param2.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Equal arguments are each counted. VAR(4, 4) gives 0, because both deviations
                ' from the mean of 4 are zero.
                Dim r = target.Var(p1, p2)
                ' No Try block wraps any branch. An exception from ParseAccessorParam, Var or
                ' DoubleType.Result leaves Execute at once and reaches its caller. If
                ' DoubleType.Result is the call that throws, the assignment to result does not
                ' happen, resolved is not set, and r is lost.
                accessor.result = DoubleType.Result(r)
                ' This pairs with the read at the top of the branch. The target came from
                ' prev.result.Obj, and this branch writes its own wrapped value into
                ' accessor.result. A later accessor that reads this one as its prev therefore sees
                ' the Var outcome once resolved is True.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' Example: VAR(1, 2, 3) has mean 2, squared deviations 1 + 0 + 1 = 2, and 2 /
                ' (3 - 1) = 1.
                Dim target = accessor.prev.result.Obj
                ' The three-argument branch follows the same steps as the two-argument one, with a
                ' third local added. Because the chain is ElseIf, only the first HasNParams test
                ' that is True runs its branch. The later tests are not evaluated.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Argument order does not change the result, but the count does, because the
                ' divisor is n - 1 for the numeric values Excel collects.
                Dim r = target.Var(p1, p2, p3)
                ' A second three-value case: VAR(5, 5, 8) has mean 18 / 3 = 6. The squared
                ' deviations are 1, 1 and 4, which sum to 6, and 6 / (3 - 1) = 3. The repeated 5
                ' counts twice, as it would in any other position.
                accessor.result = DoubleType.Result(r)
                ' resolved is written as True and never as False anywhere in this method. Clearing
                ' it is left to whatever code resets the accessor before another evaluation.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' From here on each branch adds one more parameter. The steps stay the same:
                ' read the target, parse param1 to paramN, call Var with exactly N arguments,
                ' then store the result and the flag.
                Dim target = accessor.prev.result.Obj
                ' With four arguments, VAR(1, 2, 3, 4) has mean 2.5. The squared deviations 2.25,
                ' 0.25, 0.25 and 2.25 sum to 5, and 5 / 3 is about 1.667.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The number of arguments in this call must equal the HasNParams count that
                ' selected the branch. If it drops one, Excel sees one value fewer and the
                ' divisor shrinks.
                Dim r = target.Var(p1, p2, p3, p4)
                ' Adding the same constant to every argument leaves the result unchanged. VAR(11,
                ' 12, 13, 14) is also about 1.667, because each deviation from the new mean of
                ' 12.5 is the same as before.
                accessor.result = DoubleType.Result(r)
                ' Setting the flag is the last step of the branch. Control then falls past End If
                ' to the shared Return.
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' The five-argument branch has the same precondition as the others: accessor.prev
                ' and its result must already be set, because they are dereferenced before any
                ' parameter is parsed.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' VAR(1, 2, 3, 4, 5) has mean 3. The squared deviations 4, 1, 0, 1 and 4 sum to
                ' 10, and 10 / (5 - 1) = 2.5.
                Dim r = target.Var(p1, p2, p3, p4, p5)
                ' Scaling every argument by k multiplies the result by k squared. VAR(2, 4, 6, 8,
                ' 10) is 4 × 2.5 = 10. The wrapped value stored here reflects that directly, with
                ' no rescaling done in this method.
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six arguments. Here target is a local of this branch only. Each ElseIf block
                ' declares its own target, p1 to pN and r, so no value carries over from one
                ' branch to another.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' VAR(1, 2, 3, 4, 5, 6) has mean 3.5. The squared deviations 6.25, 2.25, 0.25,
                ' 0.25, 2.25 and 6.25 sum to 17.5, and 17.5 / 5 = 3.5.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Seven arguments. As in every branch, the target is read before the parameters
                ' are parsed, so a missing prev result fails before any parameter work is done.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' VAR(1, 2, 3, 4, 5, 6, 7) has mean 4. The squared deviations 9, 4, 1, 0, 1, 4 and
                ' 9 sum to 28, and 28 / 6 is about 4.667.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Example with eight values, VAR(2, 4, 4, 4, 5, 5, 7, 9): the mean is 40 / 8 =
                ' 5. The squared deviations 9, 1, 1, 1, 0, 0, 4, 16 sum to 32, and 32 / 7 is
                ' about 4.571.
                Dim target = accessor.prev.result.Obj
                ' Eight parameters are parsed into p1 to p8, one call per slot, from param1
                ' through param8.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' param8 is the last slot this branch reads. Slots param9 and above are not
                ' touched here.
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Each argument counts as its own value here. Eight separate numbers give a
                ' divisor of seven.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8)
                ' r comes from a call with eight arguments. It is stored through DoubleType.Result
                ' in the same single statement used by every other count.
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine arguments. Below this point the branches carry almost no comments of their
                ' own. They follow the read, parse, call, store and flag sequence of the shorter
                ' branches, with one more parameter each time.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' For consecutive integers 1 to n, the squared deviations sum to n(n² − 1) / 12,
                ' so VAR is n(n + 1) / 12. For n = 9 that is 90 / 12 = 7.5, which matches the
                ' direct sum of 60 divided by 8.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Ten arguments. The locals are numbered to match the accessor slots one for one,
                ' so p10 always holds the parsed form of param10.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' When one parameter is changed in a branch, the same change has to be made in
                ' every other branch. Otherwise a script gets different results depending on
                ' how many arguments it passes.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10)
                ' VAR(1, …, 10) has mean 5.5. The squared deviations sum to 82.5, and 82.5 / 9 is
                ' about 9.167, the same as 10 × 11 / 12.
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven arguments. Of all the HasNParams tests in the ElseIf chain, the first one
                ' that is True decides which branch runs.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' VAR(1, …, 11) has mean 6. The squared deviations are 25, 16, 9, 4, 1, 0, 1, 4,
                ' 9, 16 and 25, summing to 110, and 110 / 10 = 11.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve arguments. The accessor parameters are only read here. Parsing produces
                ' new locals and does not write back to param1 through param12.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' VAR(1, …, 12) is 12 × 13 / 12 = 13. As a check, the squared deviations sum to
                ' 143, and 143 / 11 = 13.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen arguments. When this branch is chosen, accessor.prev.result.Obj is read
                ' once and the same target serves the single Var call.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' VAR(1, …, 13) has mean 7. The squared deviations sum to 182, and 182 / 12 is
                ' about 15.167, which matches 13 × 14 / 12.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen arguments. Every branch has the same shape as this one, so a change to
                ' the read of prev or to the result wrapping has to be made in each of them.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' VAR(1, …, 14) is 14 × 15 / 12 = 17.5. The squared deviations around the mean of
                ' 7.5 sum to 227.5, and 227.5 / 13 = 17.5.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen arguments. The branch reads nothing from resolver, scope or context. Its
                ' inputs are the accessor's prev result and its parameter slots.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' VAR(1, …, 15) has mean 8. The squared deviations sum to 280, and 280 / 14 = 20,
                ' which equals 15 × 16 / 12.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen arguments. The parse sequence below runs in a fixed order, from p1 to
                ' p16.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Parsing happens left to right. If parsing param k fails, parameters after k
                ' are not read and Var is not called.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16)
                ' The value computed from all sixteen arguments is wrapped and stored here.
                ' Nothing else on the accessor changes in this branch apart from result and
                ' resolved.
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen arguments. The target object is the same one every branch would use,
                ' since each branch reads it from accessor.prev.result.Obj.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' One large value raises the result sharply. Sixteen zeros and one 17 give a mean
                ' of 1. The squared deviations are sixteen 1s plus 256, which sum to 272, and 272
                ' / 16 = 17.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen arguments. Nothing here records which branch ran. After the call, the
                ' only trace is the value in accessor.result and the flag.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' VAR(1, …, 18) is 18 × 19 / 12 = 28.5. The squared deviations sum to 484.5, and
                ' 484.5 / 17 = 28.5.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen arguments. The parameter locals live only inside this branch and go out
                ' of scope at the next ElseIf.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' VAR(1, …, 19) has mean 10. The squared deviations sum to 570, and 570 / 18 is
                ' about 31.667, which is 19 × 20 / 12.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty arguments. The shape matches the branches above: one target read, twenty
                ' parses, one Var call.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' VAR(1, …, 20) is 20 × 21 / 12 = 35. The squared deviations sum to 665, and 665 /
                ' 19 = 35.
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Only the argument count differs from the shorter branches. The result is
                ' stored and flagged the same way.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20)
                ' The flag goes up only after this assignment, so a twenty-argument result is
                ' never marked resolved while accessor.result still holds an older value.
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one arguments. The script side decides which HasNParams is True. This
                ' method only reacts to it.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' VAR(1, …, 21) has mean 11. The squared deviations sum to 770, and 770 / 20 =
                ' 38.5, matching 21 × 22 / 12.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two arguments. As in every branch, the parse calls run before Var, so all
                ' twenty-two values exist before Excel is reached.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' With twenty-one zeros and one 22, the mean is 1. The squared deviations are
                ' twenty-one 1s plus 441, which sum to 462, and 462 / 21 = 22. In general, n − 1
                ' zeros and one n give exactly n.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three arguments. The target is read first here as well, ahead of the
                ' twenty-three parses.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' VAR(1, …, 23) has mean 12. The squared deviations sum to 1012, and 1012 / 22 =
                ' 46, which is 23 × 24 / 12.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four arguments. The locals p1 to p24 map onto param1 to param24 with no
                ' gaps or reordering.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' VAR(1, …, 24) is 24 × 25 / 12 = 50. The squared deviations sum to 1150, and 1150
                ' / 23 = 50.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five arguments. The same three fields of the accessor are used as
                ' elsewhere: prev for the input, the paramN slots for arguments, and result with
                ' resolved for output.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' VAR(1, …, 25) has mean 13. The squared deviations sum to 1300, and 1300 / 24 is
                ' about 54.167, which equals 25 × 26 / 12.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six arguments. The branch body runs only when Has26Params is True and
                ' every earlier HasNParams test was False.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' VAR(1, …, 26) is 26 × 27 / 12 = 58.5. The squared deviations sum to 1462.5, and
                ' 1462.5 / 25 = 58.5.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven arguments. A failure at any step here leaves accessor.result and
                ' accessor.resolved as they were on entry, like the shorter branches.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' VAR(1, …, 27) has mean 14. The squared deviations sum to 1638, and 1638 / 26 =
                ' 63, matching 27 × 28 / 12.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight arguments. Beyond the extra parameter, the body is identical to the
                ' twenty-seven-argument branch.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' VAR(1, …, 28) is 28 × 29 / 12, about 67.667. The squared deviations sum to 1827,
                ' and 1827 / 27 is about 67.667.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine arguments. This is the last branch before the thirty-argument one,
                ' and it reads param1 through param29.
                Dim target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim p29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' VAR(1, …, 29) has mean 15. The squared deviations sum to 2030, and 2030 / 28 =
                ' 72.5, which is 29 × 30 / 12.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' This is the last branch because Excel's Var accepts no more than 30
                ' arguments. A script that passes more matches no branch and leaves the
                ' accessor unresolved.
                Dim target = accessor.prev.result.Obj
                ' The thirty parses below fill p1 to p30 in slot order before the single call to
                ' Var.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' VAR(1, …, 30) is 30 × 31 / 12 = 77.5. The squared deviations around the mean of
                ' 15.5 sum to 2247.5, and 2247.5 / 29 = 77.5.
                Dim p29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 is the highest parameter read. Later params on the accessor are
                ' never looked at.
                Dim p30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' All thirty parsed values go to Excel in one call. Excel then applies VAR's
                ' rules to each argument.
                Dim r = target.Var(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30)
                ' The result is stored the same way as in the shorter branches.
                accessor.result = DoubleType.Result(r)
                ' This is the last write in the chain. After it, control reaches the shared
                ' Return, which hands back the value just stored.
                accessor.resolved = True
            End If
            ' The result is returned on every path. When no count matched, this is whatever
            ' accessor.result held on entry, and resolved is left as it was.
            Return accessor.result

        End Function

    End Class


End Class
