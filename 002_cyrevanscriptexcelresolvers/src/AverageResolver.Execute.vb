Imports cyrevan.script.common


Partial Public Class AverageResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_average
        Inherits ElementResolverAction

        ''' <summary>
        ''' Runs Average on the worksheet-function object from the previous step, passing
        ''' between 1 and 30 parsed script arguments. With no parameters, or more than 30, no
        ''' branch runs: the accessor is returned as it came in, result is not replaced and
        ''' resolved is not set here. The resolver, scope and context arguments are not read in
        ''' this body.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' The first HasNParams flag that is true picks the branch, and the flags after it
            ' are never checked. The branches are tried in ascending order from 1 to 30, so
            ' that is the order in which a count is matched.
            If accessor.Has1Params Then
                ' The target object is the result of the previous step in the chain, not a
                ' script argument. So this action needs a prior step whose result holds the
                ' worksheet-function object. prev and prev.result are read here with no check
                ' first.
                Dim p1 = accessor.prev.result.Obj
                ' A local name is always one above the parameter it holds, because p1 is taken
                ' by the target object. For example, with three parameters, param1, param2 and
                ' param3 become p2, p3 and p4, and Average gets exactly those three. Every
                ' argument is parsed before Average is called, so a parse that throws means
                ' Average never runs.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Each count has its own call with fixed arguments rather than one call over a
                ' list. As a result, the number of arguments Average receives always equals
                ' the count named by the HasNParams flag of this branch.
                Dim r1 = p1.Average(p2)
                ' The value is wrapped as a numeric script value, so the next step in the
                ' chain sees a number rather than the raw return of Average. If Average
                ' throws, this line and the next are skipped and the accessor keeps its
                ' earlier state.
                accessor.result = DoubleType.Result(r1)
                ' resolved is set only after result has been assigned. A resolved accessor
                ' therefore always carries the value from this call.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' Every branch repeats the same steps: read the target, parse each parameter
                ' in order, call Average, wrap the value, mark resolved. A change to one of
                ' these steps has to be made in all 30 branches, or results will differ with
                ' the number of arguments.
                Dim p1 = accessor.prev.result.Obj
                ' Two parameters: param1 goes to p2 and param2 goes to p3, in that order.
                ' Argument order is kept from the script through to the call.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' When param1 fails to parse, this line never runs and param2 is not parsed.
                ' Parsing stops at the first parameter that throws, and no later parameter is
                ' read.
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Two arguments reach Average here, p2 and p3. p1 is the object the call is
                ' made on, not a value being averaged.
                Dim r1 = p1.Average(p2, p3)
                ' Only accessor.result is written here. prev.result supplied the target object,
                ' but this body only reads it and never assigns it, so the earlier step keeps the
                ' value it had.
                accessor.result = DoubleType.Result(r1)
                ' resolved becomes True whatever number r1 holds. The body applies no test to the
                ' average before marking the step done, so any returned value counts as a finished
                ' step.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' Has3Params is tested only after Has1Params and Has2Params have both come back
                ' false. A script with three values therefore passes over the two earlier branches
                ' before it gets here.
                Dim p1 = accessor.prev.result.Obj
                ' Locals declared with Dim inside this ElseIf block are scoped to the block.
                ' Reusing the names p1, p2 and the rest in other branches causes no clash, and
                ' each branch starts with fresh variables.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' With three values, this third parse reads param3 into p4. param4 and any higher
                ' parameter are not read in this branch, even if the accessor holds values for
                ' them.
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Three arguments reach Average, p2 to p4, taken from param1 to param3.
                Dim r1 = p1.Average(p2, p3, p4)
                ' The wrapping call is the same in every branch, so the kind of value handed to
                ' the next step does not depend on how many arguments were averaged.
                accessor.result = DoubleType.Result(r1)
                ' Like every branch, this one writes no field of the action itself. The only state
                ' it changes is result and resolved on the accessor it was given.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Worked trace for four values: Has1Params, Has2Params and Has3Params are false
                ' and Has4Params is true. Control enters here and reads the target before any
                ' parameter is parsed.
                Dim p1 = accessor.prev.result.Obj
                ' The target was read on the line above, before any parsing. A chain with no
                ' usable previous step therefore raises its error before a single parameter is
                ' parsed.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' param4 is the last parameter read here and lands in p5. Four calls to
                ' ParseAccessorParam run in this branch, one for each parameter the flag counts.
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Four arguments reach Average, p2 to p5, taken from param1 to param4.
                Dim r1 = p1.Average(p2, p3, p4, p5)
                ' r1 is used only as input to the wrapping. Execute does not return it directly,
                ' so the caller sees it only through accessor.result.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' The flags alone choose the branch. The param fields are never counted or
                ' inspected to decide how many values a script passed; for five values, Has5Params
                ' must be the first true flag.
                Dim p1 = accessor.prev.result.Obj
                ' Whatever ParseAccessorParam returns goes into the local as it is. Nothing
                ' between parsing and the Average call converts, checks or reorders the parsed
                ' values.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Five values: param1 to param5 become p2 to p6. param6 is left unread here.
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five arguments reach Average, p2 to p6, taken from param1 to param5.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6)
                ' accessor.result is overwritten, not combined with anything. Any value it held
                ' from an earlier run is replaced by this wrapped average.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Each branch rereads prev.result.Obj on entry, and this body keeps nothing from
                ' an earlier Execute. A change to the previous step's result between calls is
                ' picked up on the next call.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Six values: the last parse reads param6 into p7, so six parse calls run before
                ' Average.
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six arguments reach Average, p2 to p7, taken from param1 to param6.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7)
                ' Average gets p2 to p7 as separate positional arguments. Its first argument is
                ' always the value parsed from param1, whatever the count.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Has7Params is reached only when the six flags before it are all false. A lower
                ' flag that is true sends the script to a branch that parses fewer parameters and
                ' ignores the rest.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' The seventh parse reads param7 into p8. If it throws, the six earlier parses
                ' have already run, but their values are lost because the locals go out of scope
                ' when the exception leaves the block.
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Seven arguments reach Average, p2 to p8, taken from param1 to param7.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8)
                ' Seven arguments are passed here in one call. The seven values are not averaged
                ' in smaller groups or combined in any way by this code.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' For eight values, seven flags are read and found false before Has8Params is
                ' tested and found true.
                Dim p1 = accessor.prev.result.Obj
                ' The eight parse calls below run strictly in order from param1 to param8, each
                ' exactly once. Any effect the parser has is applied to the parameters in script
                ' order.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' param8 is parsed last and lands in p9, the highest local in this branch.
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight arguments reach Average, p2 to p9, taken from param1 to param8.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9)
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' A nine-value script reaches this test after eight false flags. Reaching a branch
                ' costs only flag reads: nothing is parsed until a branch has been entered.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' param9 goes into p10, the first two-digit local. The local number is still the
                ' parameter number plus one.
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Nine arguments reach Average, p2 to p10, taken from param1 to param9.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10)
                ' The arguments in this call follow the order of the parse lines above, so Average
                ' sees the value of param1 first and the value of param9 last.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' With ten values, nine flags are tested and found false before this one. The more
                ' values a script passes, the more flag tests run before its branch is found.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Ten parse calls run in this branch, the last one reading param10 into p11.
                ' param11 and above stay unread.
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments reach Average, p2 to p11, taken from param1 to param10.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11)
                ' Whatever Average returned for the ten values goes straight to the wrapper. No
                ' rounding or range check sits between the call and this assignment.
                accessor.result = DoubleType.Result(r1)
                ' Once this line runs, the accessor reports resolved and carries the ten-value
                ' average. Control then skips to the Return below without testing any later flag.
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven values: this is the eleventh flag tested, after ten false ones.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' param11 is parsed into p12, the eleventh parse call. If this one throws, p2 to
                ' p11 were parsed for nothing and Average is not called.
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Eleven arguments reach Average, p2 to p12, taken from param1 to param11.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12)
                ' The earlier value of accessor.result is not kept anywhere, so after this line it
                ' cannot be recovered from the accessor.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' As in every branch, the target is read once per Execute and used for exactly one
                ' call. This body never calls Average twice in the same run.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' param12 is parsed last, into p13. Twelve parameters mean twelve parse calls,
                ' each on its own field, with no field read twice.
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve arguments reach Average, p2 to p13, taken from param1 to param12.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13)
                ' r1 is declared inside this block, so it ends when the ElseIf ends. The only
                ' lasting copy of the twelve-value average is the wrapped value stored on the
                ' accessor.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen values: twelve flags are tested false first. The count of failed tests
                ' before a match is always one less than the parameter count, up to twenty-nine
                ' for the last branch.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' param13 goes into p14, the thirteenth and final parse in this branch.
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Thirteen arguments reach Average, p2 to p14, taken from param1 to param13.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14)
                ' A single call averages all thirteen values. p2 to p14 are each passed once, and
                ' no parsed value is repeated or left out.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' If two flags were both true, only the lower one's branch would run. For a
                ' fourteen-value script, Has14Params must be the first true flag for this branch
                ' to be reached.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' param14 is parsed into p15. Fourteen parse calls come before the Average call.
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Fourteen arguments reach Average, p2 to p15, taken from param1 to param14.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15)
                ' The fourteen values are passed one by one rather than gathered into an array, so
                ' Average receives them as fourteen separate arguments.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen values reach this branch, halfway through the thirty counts, after
                ' fourteen false flags.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' param15 lands in p16. For fifteen values the locals run from p1 to p16, sixteen
                ' in all counting the target.
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Fifteen arguments reach Average, p2 to p16, taken from param1 to param15.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16)
                ' No partial average is ever stored. accessor.result changes only after all
                ' fifteen values are parsed and the single Average call returns.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Worked trace for sixteen: Has1Params to Has15Params are false and Has16Params is
                ' true. prev.result.Obj becomes p1, then param1 to param16 become p2 to p17.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' param16 is the last read, into p17. A sixteen-value script leaves param17 to
                ' param30 untouched.
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Sixteen arguments reach Average, p2 to p17, taken from param1 to param16.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17)
                ' Before this line the accessor may hold the result of an earlier run. After it,
                ' only the sixteen-value average remains.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen values come here after sixteen failed flag tests. Entry needs the
                ' previous step to be present, because its result is read first.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' param17 is parsed into p18, the seventeenth and final parse.
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Seventeen arguments reach Average, p2 to p18, taken from param1 to param17.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18)
                ' The wrapped seventeen-value average replaces the accessor's result, and the next
                ' line marks it resolved.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen values: Has18Params is tested only after seventeen false flags. The
                ' branch does not look at the resolver, scope or context it was passed.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' param18 is parsed into p19. Eighteen parse calls run here, in order from param1.
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Eighteen arguments reach Average, p2 to p19, taken from param1 to param18.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19)
                ' For eighteen values, Average receives p2 to p19 in one call, and its return is
                ' wrapped as a numeric script value before it is stored.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen values reach this branch after eighteen failed tests. The same target
                ' object read here would also serve any other count, since it does not depend on
                ' the parameters.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' param19 goes into p20, so the last local is one above the count, as in every
                ' branch.
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Nineteen arguments reach Average, p2 to p20, taken from param1 to param19.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20)
                ' The nineteen arguments keep the order of the parse lines above. Reordering
                ' either list would change which parsed value Average receives in each position.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty values: nineteen flags are tested false before this one. The flags are
                ' read in order and stop at the first that holds.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' The twentieth parse reads param20 into p21. A throw from any of the twenty
                ' parses stops the branch before Average.
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Twenty arguments reach Average, p2 to p21, taken from param1 to param20.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21)
                ' After this assignment, the twenty-value average is the value Execute returns and
                ' the value the next step sees.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one values come here after twenty false flags. No parameter is parsed
                ' until this test succeeds.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' param21 is parsed into p22. param22 to param30 are left unread for a
                ' twenty-one-value script.
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Twenty-one arguments reach Average, p2 to p22, taken from param1 to param21.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22)
                ' The wrapped result for twenty-one values overwrites accessor.result. prev.result
                ' stays as it was.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two values: twenty-one flags are tested false first. The first true flag
                ' alone fixes how many parameters are parsed.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' param22 lands in p23, the twenty-second parse call of this branch.
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Twenty-two arguments reach Average, p2 to p23, taken from param1 to param22.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23)
                ' r1 for twenty-two values lives only inside this block. The wrapped copy on the
                ' accessor is what remains once the branch ends.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three values reach this branch after twenty-two failed tests. The target
                ' is read before parsing, as in every branch.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' param23 is parsed into p24. Each parse reads a different field, and no parsed
                ' value is reused between arguments.
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Twenty-three arguments reach Average, p2 to p24, taken from param1 to
                ' param23.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24)
                ' Wrapping the twenty-three-value average here gives the same kind of value as
                ' every lower count. Callers need not know how many arguments were used.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four values: this flag is tested after twenty-three false ones.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' param24 goes into p25. param25 to param30 are not read for a twenty-four-value
                ' script.
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Twenty-four arguments reach Average, p2 to p25, taken from param1 to
                ' param24.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25)
                ' The twenty-four-value result replaces whatever accessor.result held. No earlier
                ' value is combined with it.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five values come here after twenty-four failed flag tests. Nothing is
                ' parsed for the branches that were skipped.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' param25 is parsed into p26, the last of twenty-five parse calls.
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Twenty-five arguments reach Average, p2 to p26, taken from param1 to
                ' param25.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26)
                ' Average receives p2 to p26 in order. The wrapped return becomes the accessor's
                ' result.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six values: twenty-five flags are read and found false before this one is
                ' tested.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' param26 lands in p27. The parse order runs from param1 to param26 with no gaps.
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Twenty-six arguments reach Average, p2 to p27, taken from param1 to param26.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27)
                ' Storing the twenty-six-value average here replaces the accessor's earlier
                ' result, and the next line marks the step resolved.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven values reach this branch after twenty-six false flags.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' param27 is parsed into p28. A throw here leaves result and resolved as they were
                ' before Execute began.
                Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Twenty-seven arguments reach Average, p2 to p28, taken from param1 to
                ' param27.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28)
                ' The twenty-seven arguments are passed in one call. The wrapped return is written
                ' to the accessor, not to the previous step.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight values: twenty-seven flag tests fail before this one succeeds.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' param28 goes into p29. param29 and param30 are not read for twenty-eight values.
                Dim p29 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Twenty-eight arguments reach Average, p2 to p29, taken from param1 to
                ' param28.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29)
                ' The twenty-eight-value result is wrapped and stored in the same way as the lower
                ' counts, so the next step sees the same kind of value.
                accessor.result = DoubleType.Result(r1)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine values reach the next-to-last branch after twenty-eight false flags.
                ' Only Has30Params remains after this test.
                Dim p1 = accessor.prev.result.Obj
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p29 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' param29 is parsed into p30, the twenty-ninth parse call.
                Dim p30 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Twenty-nine arguments reach Average, p2 to p30, taken from param1 to
                ' param29.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30)
                ' Average receives p2 to p30 here. r1 is wrapped before it is stored on the
                ' accessor.
                accessor.result = DoubleType.Result(r1)
                ' With this line, a twenty-nine-value run leaves the accessor resolved, and
                ' control goes to the Return below.
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' This is the last branch, so 30 is the highest count this action accepts.
                ' Supporting one more argument would take a new HasNParams branch with one
                ' more parse line and one more argument in the call.
                Dim p1 = accessor.prev.result.Obj
                ' With thirty values, all twenty-nine lower flags have been tested and found
                ' false. This first parse reads param1 into p2, as in every branch.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p29 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' param29 is parsed into p30. Only param30 is left before the call.
                Dim p30 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 is the highest parameter read, and it lands in p31 because of the
                ' one-step offset from p1.
                Dim p31 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' Thirty arguments reach Average, p2 to p31, taken from param1 to param30.
                Dim r1 = p1.Average(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30, p31)
                ' The average of all thirty values is wrapped and stored. This is the largest
                ' number of values any single Execute can place in one result.
                accessor.result = DoubleType.Result(r1)
                ' Marking resolved here ends the last branch. When no flag matched, the block is
                ' left without this line running, and resolved keeps its earlier value.
                accessor.resolved = True
            End If

            ' This returns whatever the accessor holds. That is the wrapped average when a
            ' branch ran, or the unchanged earlier result when no parameter count matched.
            Return accessor.result
        End Function
    End Class

End Class
