Imports cyrevan.script.common

Partial Public Class GetPivotDataResolver
    Inherits AbstractExcelCollectionResolver

    Partial Public Class action_pivottable_getpivotdata
        Inherits ElementResolverAction

        ''' <summary>
        ''' Runs the GetPivotData step of a script. The HasNParams tests are checked from 0 up to
        ''' 29, so if several were true, the lowest count would win. Each branch does the same four
        ''' things: it takes the object produced by the previous step, parses the script arguments
        ''' in order, and passes them positionally to GetPivotData. It then wraps the answer with
        ''' ExcelRangeType.Result and marks the accessor resolved. Arguments are positional only.
        ''' param1 always becomes the first argument, param2 the second, and so on, so a script
        ''' cannot leave a position out and fill a later one.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The HasNParams tests are read one after another until one is true, and only that
            ' branch's block runs. If Has3Params is the first true test, four tests are evaluated,
            ' Has0Params to Has3Params, and nothing else on the accessor is touched before the
            ' three-argument branch starts by reading the previous step's object.
            If accessor.Has0Params Then
                ' The target of the call is the previous step's result object. If accessor.prev or
                ' its result is Nothing, this line throws a NullReferenceException before any
                ' argument is parsed.
                Dim row = accessor.prev.result.Obj
                ' With no arguments, the call is still made. Whatever GetPivotData returns for an
                ' empty list is wrapped the same way as in every other branch.
                Dim rtn = row.GetPivotData()
                ' The raw value from GetPivotData is not kept on the accessor; only the wrapped
                ' range result is. The next step therefore receives an Excel range result, the
                ' same as from every other branch.
                accessor.result = ExcelRangeType.Result(rtn)
                ' The zero-argument call ends the same way as the longest one. resolved becomes
                ' True whether GetPivotData received no arguments or twenty-nine, so the flag
                ' records only that the step finished, not how many arguments it used.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                ' This branch repeats the steps of the zero-argument branch, and so does every
                ' branch below it. Only the number of parsed arguments changes. Any change to the
                ' flow, such as how the target is read or how the answer is wrapped, has to be
                ' made in all thirty branches to keep them consistent.
                Dim row = accessor.prev.result.Obj
                ' The local names are shifted by one against the accessor's. pN holds the parsed
                ' value of param(N+1), so p0 comes from param1 and p28 from param29. Keep this
                ' offset when adding, moving or copying lines between branches.
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' One argument: p0, parsed from param1, is the data field, and no field and item
                ' pairs follow.
                Dim rtn = row.GetPivotData(p0)
                ' Assigning accessor.result replaces any value the accessor already held,
                ' including a result left by an earlier Execute on the same accessor. The old
                ' value is not saved anywhere in this method, so after this line only the new
                ' wrapped answer can be reached through the accessor.
                accessor.result = ExcelRangeType.Result(rtn)
                ' Once this line runs, the If chain is finished for this call and control goes to
                ' the Return below. That Return hands back the same object just stored in
                ' accessor.result, so the caller and the accessor share one wrapped value.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' row, the pN locals and rtn are declared inside this ElseIf block, so Visual
                ' Basic scopes them to the block. Each branch can therefore reuse the same names
                ' without clashing, and no value carries over from one branch to another.
                Dim row = accessor.prev.result.Obj
                ' Parses run top to bottom, param1 first. In this branch, if parsing param2
                ' throws, param1 has already been parsed and row already read. The call below is
                ' then skipped, and the accessor is left as it was.
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Two arguments: p0 from param1 and p1 from param2, passed in that order.
                Dim rtn = row.GetPivotData(p0, p1)
                ' rtn is handed to ExcelRangeType.Result exactly as the call returned it. This
                ' method adds no Nothing test and no conversion, so how an empty or unexpected
                ' answer is represented depends entirely on that wrapping call.
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' This block is reached only after Has0Params, Has1Params and Has2Params have each
                ' been tested and found false. Four HasNParams tests have therefore run by the
                ' time the target object is read here.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' p2 takes param3. The three parses in this branch read param1, param2 and param3
                ' and nothing beyond, so a value in param4 has no effect on what this branch
                ' passes to GetPivotData.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Three arguments: the data field in p0 and one field and item pair in p1 and p2.
                Dim rtn = row.GetPivotData(p0, p1, p2)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Neither row nor rtn has an As clause. With Option Infer on, each takes the type
                ' of the expression on its right; with it off, each is Object. If row is Object,
                ' GetPivotData is bound at run time, so a target lacking that member fails only
                ' when a branch actually executes.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' The number of ParseAccessorParam calls in a branch equals the N in its test:
                ' four here, none in the first branch and twenty-nine in the last. Across the
                ' thirty branches that makes 0 + 1 + ... + 29 = 435 parse lines, each of which
                ' must keep the one-off index.
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Four arguments, p0 to p3, parsed from param1 to param4.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Example trace: for a step whose first true test is Has5Params, six tests run.
                ' row is then read, param1 to param5 are parsed into p0 to p4, and those five
                ' values go to GetPivotData in that order.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' p4 comes from param5. Within the field and item pairs, pair k uses p(2k-1) and
                ' p(2k), so for k = 2 the pair is p3 and p4, and p4 is its second element.
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five arguments: p0 as the data field, then two field and item pairs, p1 with p2
                ' and p3 with p4.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4)
                ' Only the wrapped answer survives this branch. The parsed p0 to p4 are block
                ' locals that go out of scope when the block ends, so nothing keeps the parsed
                ' arguments after the call.
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' This is the seventh branch of thirty. Has0Params through Has5Params were false,
                ' so with a six-parameter step seven tests run before row is read.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' p5 is parsed from param6. Under the pairing used by the odd-count branches, p5
                ' is the first element of a third pair. With six arguments, its partner position
                ' p6 is not passed at all.
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six arguments, p0 to p5, parsed from param1 to param6.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' A seven-parameter step lands here. Eight tests, Has0Params to Has7Params, are
                ' evaluated in total, and Has7Params is the first of them to be true.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' p6, from param7, is the seventh and final value. If a script fills param7 but an
                ' earlier HasNParams test is already true, this line never runs and param7 is not
                ' read.
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Seven arguments: p0 plus three field and item pairs, the last being p5 and p6.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' A step reaches this block when Has8Params is the first true test, after eight
                ' false checks from Has0Params to Has7Params.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Under the odd-count layout, pair 4 would be p7 and p8. With eight arguments,
                ' only p7, the first half of that pair, is passed.
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight arguments, p0 to p7; p7 is parsed from param8.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine parses follow. If the ninth one, on param9, throws, p0 to p7 have already
                ' been computed and are dropped when the exception leaves this block, and
                ' accessor.result is not changed.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Nine arguments: p0 plus four field and item pairs, ending with p7 and p8.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8)
                ' The answer is wrapped with the same ExcelRangeType.Result call that every branch
                ' uses. A caller therefore gets the same kind of result whether nine arguments or
                ' one were passed.
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Ten-parameter steps land here after eleven tests in total, Has0Params through
                ' Has10Params, with Has10Params being the first one that is true.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' param10 is the first two-digit parameter name, and the offset rule still holds:
                ' local index = parameter number minus one, so 10 - 1 = 9.
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments, p0 to p9; p9 is parsed from param10.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' With eleven parameters, GetPivotData receives p0 followed by the pairs (p1, p2),
                ' (p3, p4), (p5, p6), (p7, p8) and (p9, p10). These follow pair k = (p(2k-1),
                ' p(2k)) for k = 1 to 5.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' p10 is the eleventh parsed value and the second element of the fifth pair. By
                ' the pair formula, 2 × 5 = 10.
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Eleven arguments: p0 plus five field and item pairs, ending with p9 and p10.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve parses run here. Each line must read the parameter one above its local's
                ' index. If one copy read param11 twice, the eleventh parameter would be passed
                ' twice and the twelfth would be dropped, with no error from this method.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve arguments, p0 to p11; p11 is parsed from param12.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11)
                ' Each call site lists its arguments explicitly, so the count passed always
                ' matches the branch's N. No array is built, so none can end up longer or shorter
                ' than the parsed values.
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen-parameter steps arrive here after thirteen false tests, Has0Params to
                ' Has12Params. Has13Params is the fourteenth test in the chain.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' p12, from param13, completes the sixth pair together with p11. By the pair
                ' formula, k = 12 / 2 = 6.
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Thirteen arguments: p0 plus six field and item pairs, ending with p11 and p12.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen parses, param1 to param14. If only the parse of param14 throws,
                ' thirteen parses have already run, and the fourteen-argument call is not made.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' p13, from param14, sits where the seventh pair's first element goes. The
                ' matching second element, p14, is only passed by the next branch.
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Fourteen arguments, p0 to p13; p13 is parsed from param14.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' For fifteen parameters, sixteen tests run before this block starts, Has0Params
                ' to Has15Params.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' p14, from param15, ends the seventh pair, since 2 × 7 = 14. Fifteen is the
                ' argument count at which seven of the fourteen possible pairs are filled.
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Fifteen arguments: p0 plus seven field and item pairs, ending with p13 and p14.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen-parameter steps reach this block after Has0Params to Has15Params are all
                ' false.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Sixteen arguments, p0 to p15; p15 is parsed from param16.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15)
                ' accessor.result now holds the wrapped answer of a sixteen-argument call. The
                ' sixteen parsed values themselves are not stored on the accessor.
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' If the parse of param17 throws, sixteen values are already computed and the
                ' eighth pair is never completed. accessor.result then keeps its earlier value.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Seventeen arguments: p0 plus eight field and item pairs, ending with p15 and
                ' p16.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' An eighteen-parameter step is served here. It is the nineteenth branch, reached
                ' after eighteen false tests.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Eighteen arguments, p0 to p17; p17 is parsed from param18.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17)
                ' Only the wrapped answer is written back. The eighteen parsed values go out of
                ' scope with this block, so a later step cannot recover the arguments from the
                ' accessor.
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Twenty tests, Has0Params to Has19Params, are evaluated before this block runs,
                ' and Has19Params is the twentieth test in the chain.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Nineteen arguments: p0 plus nine field and item pairs, ending with p17 and p18.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' A twenty-parameter step reaches this block only if none of the twenty lower
                ' counts matched first. Has0Params to Has19Params are all tested before
                ' Has20Params.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Twenty arguments, p0 to p19; p19 is parsed from param20.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one parses follow. If the parse of param21 throws, twenty values have
                ' been computed and the tenth pair is left without its second element, since no
                ' call is made.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Twenty-one arguments: p0 plus ten field and item pairs, ending with p19 and p20.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two-parameter steps are served here, after twenty-two false tests from
                ' Has0Params to Has21Params.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Twenty-two arguments, p0 to p21; p21 is parsed from param22.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' With twenty-three arguments, the eleven pairs run from (p1, p2) up to (p21,
                ' p22). Pair 11 uses p(2 × 11 - 1) = p21 and p(2 × 11) = p22.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Twenty-three arguments: p0 plus eleven field and item pairs, ending with p21 and
                ' p22.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' This is the twenty-fifth branch of thirty. Has0Params to Has23Params were false
                ' before Has24Params selected it.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Twenty-four arguments, p0 to p23; p23 is parsed from param24.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five parses. If the parse of param25 throws, twenty-four values have been
                ' computed, and neither accessor.result nor accessor.resolved is touched.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Twenty-five arguments: p0 plus twelve field and item pairs, ending with p23 and
                ' p24.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' A twenty-six-parameter step lands here after twenty-seven tests in total, with
                ' Has26Params the first that is true.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Twenty-six arguments, p0 to p25; p25 is parsed from param26.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' With twenty-seven arguments, the thirteenth pair uses p25 and p26, by the
                ' formula p(2 × 13 - 1) and p(2 × 13).
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Twenty-seven arguments: p0 plus thirteen field and item pairs, ending with p25
                ' and p26.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' This block serves twenty-eight parameters and makes twenty-eight parse calls,
                ' the second-largest count in the chain.
                Dim row = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Twenty-eight arguments, p0 to p27; p27 is parsed from param28, one short of the
                ' full twenty-nine handled in the last branch.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27)
                accessor.result = ExcelRangeType.Result(rtn)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' This is the thirtieth and last test in the chain. Reaching it means Has0Params
                ' to Has28Params were all false, so twenty-nine tests failed first.
                Dim row = accessor.prev.result.Obj
                ' Every argument is parsed before the call is made. If any parse throws,
                ' GetPivotData is never called, and accessor.result and accessor.resolved keep
                ' their earlier values.
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' p1 from param2 opens the first field and item pair. The pairs in this branch run
                ' from (p1, p2) to (p27, p28), which is pair k for k = 1 to 14.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Twenty-nine is the longest list handled here. Excel's pivot table GetPivotData
                ' takes a data field followed by up to fourteen field and item pairs, so 1 + 14 ×
                ' 2 = 29 arguments fills every slot. Here p0 is the data field and p27 and p28 are
                ' the fourteenth pair.
                Dim rtn = row.GetPivotData(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28)
                ' The twenty-nine-argument answer is wrapped the same way as the zero-argument
                ' one. The form of the stored result therefore does not depend on which branch
                ' ran.
                accessor.result = ExcelRangeType.Result(rtn)
                ' The result is stored before resolved is set, so resolved only becomes True once
                ' a wrapped result is in place. If GetPivotData or ExcelRangeType.Result throws,
                ' this line is not reached and resolved keeps its earlier value.
                accessor.resolved = True
            End If

            ' When no HasNParams test is true, for example with thirty or more arguments, no
            ' branch runs. accessor.result keeps whatever it held before, accessor.resolved keeps
            ' its earlier value, and that earlier result is what gets returned.
            Return accessor.result
        End Function

    End Class

End Class
