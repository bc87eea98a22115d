Imports UIAOffice.script.excel.values
Imports cyrevan.script.common
Imports UIAOffice.script.excel.support

Partial Public Class RunResolver : Inherits AbstractExcelResolver

    Partial Public Class action_application_run : Inherits ElementResolverAction

        ''' <summary>
        ''' Calls Excel's Run on the object produced by the previous step, passing this step's own
        ''' parameters, with one branch for each count from 0 to 31. resolver, scope and context are
        ''' not read here. Only accessor supplies the input and receives the output. The return
        ''' value is accessor.result, the same object that is stored on the step.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The branches are tested in order from 0 up to 31, and only the first one whose
            ' HasNParams is true runs. If two of these flags could be true at once, the smaller
            ' count would win. The extra parameters would then never be parsed or passed to Run. A
            ' new arity must keep this ascending order and must not overlap with the counts
            ' already handled.
            If accessor.Has0Params Then
                ' Every branch fetches obj itself instead of once before the If. So a step whose
                ' count matches no branch never touches prev. Hoisting this read above the If
                ' would make that case throw when prev or prev.result is Nothing. The target of
                ' Run is the previous step's result, not anything taken from scope or context.
                Dim obj = accessor.prev.result.Obj
                ' With no parameters, Run is called without even a macro name. This branch passes
                ' nothing through and leaves it to Excel to accept or reject the call. If the call
                ' does return, its value is still stored and the step is marked resolved.
                Dim v = obj.Run()
                ' The value from Run is stored only after the call returns. An exception raised by
                ' Excel or by the macro therefore leaves accessor.result exactly as it was before
                ' this step.
                accessor.result = ObjectType.Result(v)
                ' resolved is set last, after result has been stored. If Run or any parse before
                ' it throws, the step stays unresolved. Within this method, resolved being true
                ' therefore always means result holds the value from this call to Run.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                ' The shape is identical in every branch: read the target, parse parameters in
                ' order, call Run, store the result, mark the step resolved. A change to one step,
                ' such as how parameters are parsed, has to be made in all 32 branches, or the
                ' steps will behave differently depending on argument count.
                Dim obj = accessor.prev.result.Obj
                ' All parameters are parsed before Run is called. A parse that throws stops the
                ' step before Excel is reached, so no macro runs and accessor.resolved is not set.
                ' Each paramN is parsed exactly once, in order from param1 upward.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Run receives its values as separate positional arguments, which is why each
                ' count has its own branch with its own call. Collecting the parsed values into
                ' one array and passing that would hand Run a single value in the macro-name slot,
                ' not the list.
                Dim v = obj.Run(p1)
                ' With a single parameter, p1 fills Run's macro-name slot and the macro receives
                ' no arguments of its own, since N minus 1 is 0 here. ObjectType.Result is handed
                ' v exactly as Run returned it. The value stored on the step is whatever that call
                ' builds from v, which then replaces whatever accessor.result held before.
                accessor.result = ObjectType.Result(v)
                ' This branch runs only when Has0Params tested false and Has1Params tested true.
                ' Any param2 or higher field is ignored here even if it is set, because this
                ' branch reads only param1.
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                ' Declaring obj, p1 and v again in each branch compiles because every ElseIf block
                ' has its own scope in Visual Basic. The variables here are unrelated to the ones
                ' with the same names in the other branches, so renaming them in one branch leaves
                ' the others untouched.
                Dim obj = accessor.prev.result.Obj
                ' param1 is parsed before param2. If ParseAccessorParam throws on param2, the
                ' parse of param1 has already run and nothing in this method reverses it. Run is
                ' still not reached.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' With two parameters, param1 becomes the macro name and param2 the macro's first
                ' argument. In general, for N parameters the macro receives N minus 1 arguments.
                ' Positions follow the order of pN in the call, so the list must stay in numeric
                ' order.
                Dim v = obj.Run(p1, p2)
                accessor.result = ObjectType.Result(v)
                ' Across all 32 branches this method only ever sets resolved to True and never to
                ' False. Clearing the flag is therefore not something this method does, even for a
                ' step that fails.
                accessor.resolved = True

            ElseIf accessor.Has3Params Then
                ' To get here, Has0Params, Has1Params and Has2Params all tested false. The
                ' previous result is read before any parameter is parsed. So a missing prev or
                ' prev.result stops the step at this line, before param1 is even looked at.
                Dim obj = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' param3 is the last value read for this count. param4 and higher are left unread
                ' here whatever they contain.
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' With three values, p1 names the macro and p2 and p3 arrive as its arguments 1
                ' and 2.
                Dim v = obj.Run(p1, p2, p3)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has4Params Then
                ' This branch is reached only after the checks for 0 to 3 parameters were all
                ' false. The target is read again from accessor.prev rather than passed in, so it
                ' is always the previous step's current result at the moment this line runs.
                Dim obj = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' p1 is the macro name. p2, p3 and p4 become the macro's arguments 1, 2 and 3, in
                ' that order.
                Dim v = obj.Run(p1, p2, p3, p4)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has5Params Then
                ' Five earlier flags, Has0Params to Has4Params, tested false before this branch
                ' was chosen.
                Dim obj = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' If parsing param5 throws, p1 to p4 have already been produced but are dropped
                ' when the exception leaves the block. Neither accessor.result nor
                ' accessor.resolved changes in that case.
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five values give the macro four arguments, p2 to p5. For example, p5 lands in
                ' the macro's fourth argument position.
                Dim v = obj.Run(p1, p2, p3, p4, p5)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has6Params Then
                ' Has0Params to Has5Params all tested false before this branch, six checks in all.
                Dim obj = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' param6 is the highest field read here. Setting param7 on a six-parameter step
                ' has no effect in this branch.
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Tracing the positions: p1 is the macro name, and p6 reaches the macro as
                ' argument 5.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6)
                ' The stored value comes from this call's v only. Nothing from the earlier
                ' accessor.result is merged into it.
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has7Params Then
                ' Seven checks, for 0 to 6 parameters, came out false before this one.
                Dim obj = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' p7 is parsed last. A throw here leaves p1 to p6 parsed but unused, with Run not
                ' called.
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Seven values: one macro name in p1 and six macro arguments, p2 to p7.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has8Params Then
                ' The flags for 0 to 7 parameters were all false to reach this branch.
                Dim obj = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' param8 closes the parse sequence for this count. Reordering these lines would
                ' change which ParseAccessorParam call runs first, but not which value goes where
                ' in Run, because positions come from the Run argument list.
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' The macro's arguments 1 to 7 are p2 to p8.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has9Params Then
                ' Nine flags, Has0Params through Has8Params, tested false before this branch.
                Dim obj = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' param9 is the last field read for nine parameters. param10 and above stay
                ' untouched.
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' p1 is the macro name and p9 becomes the macro's eighth argument.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has10Params Then
                ' Reached only when none of the counts from 0 to 9 matched.
                Dim obj = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' The count passes ten here. The pattern is unchanged: ten separate parses, in
                ' order, before Excel is called.
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten values mean nine macro arguments. p10 is the ninth.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has11Params Then
                ' The checks for 0 to 10 parameters all came out false before this branch.
                Dim obj = accessor.prev.result.Obj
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
                ' If param11 fails to parse, the ten values already parsed in this branch are
                ' discarded and the step keeps its earlier state.
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' p2 to p11 reach the macro as arguments 1 to 10.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has12Params Then
                ' Twelve earlier flags, Has0Params to Has11Params, were false.
                Dim obj = accessor.prev.result.Obj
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
                ' param12 is the last parsed value. A step with more parameters would have a
                ' different HasNParams flag set and would not be handled here.
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve values: the macro gets eleven arguments, with p12 as the eleventh.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has13Params Then
                ' The counts 0 to 12 were each tested and rejected before this branch.
                Dim obj = accessor.prev.result.Obj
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
                ' Example: p13 is the macro's twelfth argument, since p1 is taken by the macro
                ' name.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has14Params Then
                ' Reached after fourteen false checks, for 0 to 13 parameters.
                Dim obj = accessor.prev.result.Obj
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
                ' param14 is the final field read. Nothing past it is parsed for this count.
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' The macro receives thirteen arguments, p2 to p14.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has15Params Then
                ' Has0Params to Has14Params were all false to arrive here.
                Dim obj = accessor.prev.result.Obj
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
                ' A failure while parsing param15 leaves the fourteen earlier values unused, and
                ' Run is never reached.
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Fifteen values: p1 is the macro name and p15 is macro argument 14.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has16Params Then
                ' Sixteen earlier checks, for 0 to 15 parameters, did not match.
                Dim obj = accessor.prev.result.Obj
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
                ' param16 is read last here. param17 and above are not read.
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' The macro sees fifteen arguments. p16 is the fifteenth of them.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has17Params Then
                ' The flags for counts 0 to 16 all tested false before this branch.
                Dim obj = accessor.prev.result.Obj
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
                ' Each parse call gets its own field, param1 through param17. None of them is
                ' reused for a different position.
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Seventeen values map to sixteen macro arguments, p2 to p17.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has18Params Then
                ' Eighteen earlier flags, Has0Params through Has17Params, were false.
                Dim obj = accessor.prev.result.Obj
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
                ' param18 closes the parse list for this arity.
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' p18 reaches the macro as argument 17.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has19Params Then
                ' Reached only when counts 0 to 18 did not match.
                Dim obj = accessor.prev.result.Obj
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
                ' If param19 throws, eighteen parsed values are dropped and Run is not called.
                Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Nineteen values: the macro name plus eighteen arguments.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has20Params Then
                ' The checks for 0 to 19 parameters were all false before this branch.
                Dim obj = accessor.prev.result.Obj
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
                ' param20 is the last field read. Higher-numbered fields are ignored here.
                Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' With twenty values, p20 becomes the macro's nineteenth argument.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has21Params Then
                ' Twenty-one earlier flags, for 0 to 20 parameters, did not match.
                Dim obj = accessor.prev.result.Obj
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
                ' param21 is parsed last, after all twenty lower fields.
                Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' The macro receives twenty arguments, p2 to p21.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has22Params Then
                ' Has0Params to Has21Params were all false to reach this branch.
                Dim obj = accessor.prev.result.Obj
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
                ' A throw on param22 discards p1 to p21 and leaves the step unchanged.
                Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Twenty-two values: p1 names the macro and p22 is argument 21.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has23Params Then
                ' The counts 0 to 22 were each tested and rejected first.
                Dim obj = accessor.prev.result.Obj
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
                ' param23 is the highest field read for this count.
                Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' p2 to p23 reach the macro as arguments 1 to 22.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has24Params Then
                ' Twenty-four earlier checks, for 0 to 23 parameters, came out false.
                Dim obj = accessor.prev.result.Obj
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
                ' param24 is parsed last. The order of these calls is the order in which
                ' ParseAccessorParam runs.
                Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Twenty-four values give the macro twenty-three arguments, with p24 as the last.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has25Params Then
                ' Reached after the flags for 0 to 24 parameters were all false.
                Dim obj = accessor.prev.result.Obj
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
                ' If param25 fails to parse, twenty-four parsed values are dropped before Excel is
                ' reached.
                Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' p25 becomes the macro's twenty-fourth argument.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has26Params Then
                ' Has0Params through Has25Params all tested false before this branch.
                Dim obj = accessor.prev.result.Obj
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
                ' param26 is the last value read here. param27 and higher are not touched.
                Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Twenty-six values: the macro name and twenty-five arguments, p2 to p26.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has27Params Then
                ' The checks for counts 0 to 26 did not match.
                Dim obj = accessor.prev.result.Obj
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
                ' param27 closes the parse sequence for this branch.
                Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' p27 reaches the macro as argument 26.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has28Params Then
                ' Twenty-eight earlier flags, for 0 to 27 parameters, were false.
                Dim obj = accessor.prev.result.Obj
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
                ' A throw on param28 leaves p1 to p27 unused and the step's result and resolved
                ' flag as they were.
                Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Twenty-eight values: the macro gets twenty-seven arguments, p2 to p28.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has29Params Then
                ' Reached only when none of the counts 0 to 28 matched.
                Dim obj = accessor.prev.result.Obj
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
                ' param29 is the final field read for this count.
                Dim p29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' p29 lands in the macro's twenty-eighth argument position.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29)
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True

            ElseIf accessor.Has30Params Then
                ' Has0Params to Has29Params were all false to reach this branch.
                Dim obj = accessor.prev.result.Obj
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
                ' param30 is parsed last here. param31 is read only in the next branch.
                Dim p30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' Thirty values means the macro name plus 29 arguments, one argument short of the
                ' most Excel's Run accepts.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30)
                ' As in every branch, the wrapped value of v replaces whatever accessor.result
                ' held before.
                accessor.result = ObjectType.Result(v)
                ' Only reached when Run returned without throwing, so resolved means the
                ' thirty-value call completed.
                accessor.resolved = True

            ElseIf accessor.Has31Params Then
                ' This is the last branch. A step whose parameter count matches none of the flags
                ' tested above falls through the whole If without calling Run, parsing any
                ' parameter or changing the step.
                Dim obj = accessor.prev.result.Obj
                ' Every field from param1 to param31 is parsed here, the most this method ever
                ' reads for one step.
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
                Dim p30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' param31 is the last parse in the whole method. A throw here discards thirty
                ' parsed values and leaves the step unchanged.
                Dim p31 = ScriptUtils.ParseAccessorParam(accessor.param31)
                ' Excel's Application.Run takes a macro name followed by up to 30 arguments, so
                ' this 31-value call is the widest form it accepts. p1 fills the macro-name slot,
                ' and p2 to p31 reach the macro as its arguments 1 to 30, in that order.
                Dim v = obj.Run(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30, p31)
                ' The value from the widest call is wrapped exactly as in the smaller branches.
                ' The return statement below then hands back this same object.
                accessor.result = ObjectType.Result(v)
                ' This is the same closing pair as in every branch: result first, then resolved.
                ' Keeping that order in each branch is what lets resolved stand for a completed
                ' call.
                accessor.resolved = True
            End If

            ' If no branch above matched, nothing in this method has run. That is the case when
            ' none of the HasNParams flags from 0 to 31 is true. This line then returns whatever
            ' accessor.result already held, and accessor.resolved keeps its earlier value. The
            ' return value alone does not show whether Run was called for this step.
            Return accessor.result
        End Function
    End Class
End Class
