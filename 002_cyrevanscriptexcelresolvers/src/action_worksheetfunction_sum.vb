Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Partial Public Class SumResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_sum
        Inherits ElementResolverAction

        ''' <summary>
        ''' Runs the worksheet SUM for this step. The number of script parameters, from one to
        ''' thirty, picks which call is made. The worksheet object comes from the previous step in
        ''' the chain, and the outcome is stored on the accessor. The resolver, scope and context
        ''' arguments are not read here. The branches are checked in ascending order and the first
        ''' flag that is true wins. If more than one HasNParams flag could be true at once, the
        ''' lowest count would be the one used. When no flag is true, for zero parameters or more
        ''' than thirty, nothing is called. In that case accessor.result and accessor.resolved keep
        ''' whatever values they had before this method ran.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver,
                                          scope As cyrevan.script.common.Scope,
                                          context As cyrevan.script.common.ElementContext,
                                          accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Declared as Object so that the Sum calls below are late bound and resolved by name
            ' at run time. This needs Option Strict Off for the file to compile. If no branch
            ' runs, ws stays Nothing and is never used.
            Dim ws As Object
            ' Every branch repeats the same four steps with a different argument count. Each call
            ' site passes exactly as many arguments as the script supplied, so Sum never receives
            ' unused parameter slots. Adding a count above thirty means adding another ElseIf with
            ' its own flag, its own param fields and its own call. It also has to stay within what
            ' the target's Sum accepts.
            If accessor.Has1Params Then
                ' The object that Sum is called on is always the previous step's result, never a
                ' new lookup. If prev or its result is Nothing, the member access throws here.
                ' That happens before any parameter is parsed and before the accessor is changed.
                ws = accessor.prev.result.Obj

                ' Each raw parameter goes through the same parser before it reaches Sum. The
                ' worksheet therefore receives the parsed values, not the accessor's parameter
                ' objects. If the parser throws, Sum is not called and result and resolved stay as
                ' they were.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' This is a late-bound call. A missing member or any error raised by Sum surfaces
                ' at run time and leaves Execute at this line. In that case the two assignments
                ' below never run, so the step is not marked resolved. val is typed Object because
                ' the compiler cannot know what Sum returns.
                Dim val = ws.Sum(value1)
                ' The raw return value is wrapped before it is stored, so later steps read it
                ' through the script's own result type and not as a bare number.
                accessor.result = DoubleType.Result(val)
                ' Set only after result has been assigned. A step marked resolved therefore always
                ' carries the value produced by this call, and never a result left over from an
                ' earlier one.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' Two-parameter form. The steps are the same as the one-parameter branch, with
                ' param2 parsed after param1.
                ws = accessor.prev.result.Obj

                ' The Dim is scoped to this ElseIf block. So value1 and value2 here are separate
                ' variables from the ones with the same names in the other branches, and no parsed
                ' value can carry over from a different parameter count.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' param2 is parsed only after param1 has parsed without throwing. If this call
                ' throws, value1 is dropped with the block and reaches neither Sum nor the
                ' accessor.
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                ' The arguments keep their script order. If the two parameters parse to 2 and 3,
                ' Sum returns 5 and that 5 is what gets wrapped.
                Dim val = ws.Sum(value1, value2)
                ' The assignment happens only after Sum has returned. If DoubleType.Result throws,
                ' result keeps its earlier value, and the line below never runs, so resolved is
                ' untouched too.
                accessor.result = DoubleType.Result(val)
                ' The flag is raised whatever number Sum returned. For example, 4 and -4 give a
                ' sum of 0, and that still counts as a resolved step. A zero result therefore does
                ' not mean that nothing was computed.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' Three-parameter form. The parsing order stays param1, param2, param3, so a parse
                ' failure in a later parameter happens after the earlier ones were already parsed.
                ws = accessor.prev.result.Obj

                ' Parsing starts only after ws has been read from the previous step. A missing
                ' previous result therefore fails before any of these three parameters is touched.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The variable number matches the field number, so value2 reads param2. If one
                ' line read the wrong field, a different parameter would land in that slot with no
                ' compile error, because every field is read the same way.
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' param3 is the last field this branch reads. For a three-parameter step, param4
                ' and every later field are never looked at, whatever they hold.
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)

                ' For example, values 1, 2 and 3 give 6.
                Dim val = ws.Sum(value1, value2, value3)
                ' val is handed to DoubleType.Result exactly as Sum returned it. This method does
                ' no conversion or rounding before the wrap.
                accessor.result = DoubleType.Result(val)
                ' Running the same step again repeats the lookup, the parsing and the Sum call
                ' from scratch and overwrites result. Nothing in this method reuses a value from
                ' an earlier run.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Four-parameter form. From here on, each branch only adds the next paramN to the
                ' parse list and to the argument list.
                ws = accessor.prev.result.Obj

                ' The parse lines are written out one by one, not in a loop. Each paramN field is
                ' read by name into its own local valueN.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' All four values are parsed before Sum is reached. Sum therefore gets either the
                ' full set of four or is not called at all, never a partly parsed set.
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)

                ' Zero and negative values are ordinary addends. For 10, -4, 0 and 1.5 the call
                ' returns 7.5.
                Dim val = ws.Sum(value1, value2, value3, value4)
                ' Later code that reads accessor.result gets the object built by
                ' DoubleType.Result. The Return at the end of Execute hands back that same stored
                ' object.
                accessor.result = DoubleType.Result(val)
                ' result and resolved are the only accessor members this branch writes. prev and
                ' the param fields are only read.
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Five-parameter form.
                ws = accessor.prev.result.Obj

                ' ws holds the object reference read from accessor.prev before parsing began. If
                ' parsing changed accessor.prev, Sum would still be called on the object captured
                ' on the line above.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' param5 is parsed last. For a five-parameter step, a failure here surfaces only
                ' after param1 to param4 have each gone through the parser.
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)

                ' Duplicates are not merged. The same value or reference given in two slots is
                ' added twice, so two parameters that both parse to 5 contribute 10.
                Dim val = ws.Sum(value1, value2, value3, value4, value5)
                ' Whatever the count, the sum is stored through the same DoubleType.Result
                ' wrapper. A five-parameter result has the same shape as a one-parameter one.
                accessor.result = DoubleType.Result(val)
                ' After this line the branch is done and control jumps past End If to the Return.
                ' No later HasNParams flag is tested in this call.
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six-parameter form.
                ws = accessor.prev.result.Obj

                ' The Has6Params test is reached only after the flags for one to five parameters
                ' have all been false, because the ElseIf conditions are evaluated in order.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' param6 is the sixth and last field read here. The six locals go to Sum in the
                ' same order in which they were parsed.
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)

                ' Sum receives six arguments in slot order. If the parameters parse to 1, 2, 3, 4,
                ' 5 and 6, Sum returns 21, and that 21 is wrapped on the next line.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6)
                accessor.result = DoubleType.Result(val)
                ' A failure anywhere in the six parses or in Sum skips this line. The flag then
                ' keeps whatever value it had before Execute was called.
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Seven-parameter form.
                ws = accessor.prev.result.Obj

                ' Seven parse calls run in sequence before anything is written to the accessor.
                ' Their order follows the field numbers, param1 first.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' param7 is read last. Fields param8 through param30 are not read for a
                ' seven-parameter step.
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)

                ' Seven parameters that each parse to 2 make Sum return 14. Each slot is added
                ' separately, so equal values are not collapsed into one.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7)
                accessor.result = DoubleType.Result(val)
                ' resolved becomes True here only because all seven parses and the Sum call
                ' finished. Any exception along the way leaves it unset by this call.
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Eight-parameter form.
                ws = accessor.prev.result.Obj

                ' When this branch runs, the flags for one to seven parameters were all false.
                ' Only then are eight fields parsed.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' param8 completes the set. The eight locals exist only inside this ElseIf and
                ' vanish when the block ends.
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)

                ' Values that cancel still produce a result. Eight parameters alternating 5 and -5
                ' make Sum return 0, and that 0 is wrapped and stored like any other sum.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8)
                accessor.result = DoubleType.Result(val)
                ' A stored 0 from cancelling values still sets resolved to True. Whether the step
                ' resolved does not depend on the numeric result.
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine-parameter form.
                ws = accessor.prev.result.Obj

                ' Each of the nine parse calls is independent. No value parsed here is passed into
                ' the parse of another parameter.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' param9 is the last field read. A failure here means param1 to param8 were
                ' already parsed, but none of those values reached Sum or the accessor.
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)

                ' With the nine parameters parsing to 1 through 9, Sum returns 45, which is 9 × 10
                ' / 2.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9)
                accessor.result = DoubleType.Result(val)
                ' The flag is set after the nine-argument Sum has returned and its result has been
                ' stored. The two accessor writes happen in the same order in every branch.
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Ten-parameter form.
                ws = accessor.prev.result.Obj

                ' Ten fields, param1 to param10, are read here in ascending order. The locals keep
                ' the same numbering.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' param10 closes the list. This is the first branch whose locals reach two-digit
                ' names, and value10 must still be the tenth argument passed below.
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)

                ' For example, ten parameters that each parse to 1 give 10.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10)
                ' Wrapping and storing follow the same pattern as the lower counts. Ten ones give
                ' a stored sum of 10.
                accessor.result = DoubleType.Result(val)
                ' Only a call that reaches this line leaves resolved True. Any step that throws
                ' before it leaves resolved as this call found it.
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven-parameter form.
                ws = accessor.prev.result.Obj

                ' Eleven fields are parsed here. The ten flags for lower counts must all have been
                ' false before this branch is entered.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' param11 is the last one read. Any field above param11 is ignored for an
                ' eleven-parameter step.
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)

                ' Fractions add like whole numbers. Ten parameters that parse to 1 plus an
                ' eleventh that parses to 0.5 make Sum return 10.5.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11)
                accessor.result = DoubleType.Result(val)
                ' Whatever the eleven values added up to, fractional or not, the step is marked
                ' resolved once the wrapped value is stored.
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve-parameter form.
                ws = accessor.prev.result.Obj

                ' Twelve sequential parse calls precede the Sum call. If any one throws, the ones
                ' after it are never made.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' param12 is read last. value12 must stay in the twelfth argument slot below for
                ' the arguments to line up with the script's order.
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)

                ' Twelve parameters that each parse to 0.25 make Sum return 3. The wrapper on the
                ' next line receives that 3.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12)
                accessor.result = DoubleType.Result(val)
                ' After this line control goes straight to the Return. The flags for thirteen or
                ' more parameters are not consulted in this call.
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen-parameter form.
                ws = accessor.prev.result.Obj

                ' The thirteen-parameter branch reads param1 through param13. The previous step's
                ' object was captured just above, before any parsing.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' param13 is the last field parsed. A failure in it comes after twelve successful
                ' parses, none of whose values are kept.
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)

                ' Parameters that parse to 1 through 13 make Sum return 91, which is 13 × 14 / 2.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13)
                accessor.result = DoubleType.Result(val)
                ' resolved turns True only once the thirteen-argument result is stored. An
                ' exception in DoubleType.Result would leave both members as they were.
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen-parameter form.
                ws = accessor.prev.result.Obj

                ' Fourteen fields are parsed here in ascending order. Each parse result is held in
                ' a local of the matching number.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' param14 is read last. Reading a field beyond this count here would add a slot
                ' that the script did not supply for this step.
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)

                ' Fourteen parameters that each parse to 7 make Sum return 98. Every slot
                ' contributes, including repeated values.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14)
                accessor.result = DoubleType.Result(val)
                ' The flag is set after the fourteen-argument result is stored. A zero or negative
                ' sum gets the same treatment as a positive one.
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen-parameter form.
                ws = accessor.prev.result.Obj

                ' This branch is reached after fourteen false flag tests. Then fifteen parse calls
                ' run before Sum.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' param15 is the final field read for this count. value15 is the fifteenth
                ' argument in the call below.
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)

                ' With parameters parsing to 1 through 15, Sum returns 120, which is 15 × 16 / 2.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15)
                accessor.result = DoubleType.Result(val)
                ' resolved is written last, so any code that checks it sees True only alongside
                ' the result this call produced.
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen-parameter form.
                ws = accessor.prev.result.Obj

                ' Sixteen parse calls follow, one per field from param1 to param16, each feeding a
                ' local scoped to this block.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' param16 is the last one parsed. A throw here happens after fifteen parses, and
                ' nothing has been written to the accessor yet.
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)

                ' Sixteen parameters that each parse to 0.5 make Sum return 8.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16)
                accessor.result = DoubleType.Result(val)
                ' Once this runs, the sixteen-parameter step is resolved, and the stored wrapper
                ' is what the Return hands back.
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen-parameter form.
                ws = accessor.prev.result.Obj

                ' The Has17Params flag is checked only after sixteen earlier flags were false.
                ' This branch then reads seventeen fields.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' param17 is read last. Fields numbered above seventeen are not read for this
                ' count.
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)

                ' Parameters that parse to 1 through 17 make Sum return 153, which is 17 × 18 / 2.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17)
                accessor.result = DoubleType.Result(val)
                ' The flag follows the stored result. A failure in any of the seventeen parses or
                ' in Sum leaves it untouched.
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen-parameter form.
                ws = accessor.prev.result.Obj

                ' Eighteen fields are read here. The numbering of the locals matches the numbering
                ' of the fields one for one.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' param18 completes the list. Its parse runs only after all seventeen earlier
                ' parses have returned.
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)

                ' Nine parameters that parse to 3 and nine that parse to -3 make Sum return 0.
                ' Positive and negative slots cancel exactly in that case.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18)
                accessor.result = DoubleType.Result(val)
                ' Even the cancelled total of 0 marks the step resolved. The flag records that the
                ' call completed, not that the sum was non-zero.
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen-parameter form.
                ws = accessor.prev.result.Obj

                ' Nineteen parse calls run in field order. They run after ws has been captured
                ' from the previous step.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' param19 is the last field read. A failure here follows eighteen successful
                ' parses that are discarded.
                Dim value19 = ScriptUtils.ParseAccessorParam(accessor.param19)

                ' Parameters that parse to 1 through 19 make Sum return 190, which is 19 × 20 / 2.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19)
                accessor.result = DoubleType.Result(val)
                ' After the nineteen-argument result is stored, resolved is raised and control
                ' leaves the If block.
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty-parameter form.
                ws = accessor.prev.result.Obj

                ' The twenty-parameter branch parses param1 through param20. It is entered only
                ' when every lower count's flag was false.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim value19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' param20 is parsed last. value20 must be the twentieth argument passed to Sum
                ' below.
                Dim value20 = ScriptUtils.ParseAccessorParam(accessor.param20)

                ' Twenty parameters that each parse to 5 make Sum return 100.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19, value20)
                accessor.result = DoubleType.Result(val)
                ' The flag is set once the twenty-argument sum has been wrapped and stored.
                ' Nothing else on the accessor changes.
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one-parameter form.
                ws = accessor.prev.result.Obj

                ' Twenty-one fields are parsed, one call each, before any accessor member is
                ' written.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim value19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim value20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' param21 is read last. Fields from param22 up are not read for a
                ' twenty-one-parameter step.
                Dim value21 = ScriptUtils.ParseAccessorParam(accessor.param21)

                ' Parameters that parse to 1 through 21 make Sum return 231, which is 21 × 22 / 2.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19, value20, value21)
                accessor.result = DoubleType.Result(val)
                ' resolved becomes True only after the twenty-one parses, the Sum call and the
                ' wrap have all completed.
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two-parameter form.
                ws = accessor.prev.result.Obj

                ' Twenty-two parse calls follow in ascending field order. Each one is a separate
                ' call with its own local.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim value19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim value20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim value21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' param22 is the last field read. Its value takes the final slot in the Sum call.
                Dim value22 = ScriptUtils.ParseAccessorParam(accessor.param22)

                ' Twenty-one parameters that parse to 1 plus a twenty-second that parses to -21
                ' make Sum return 0.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19, value20, value21, value22)
                accessor.result = DoubleType.Result(val)
                ' The zero total is stored and the step is marked resolved, exactly as for a
                ' non-zero sum.
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three-parameter form.
                ws = accessor.prev.result.Obj

                ' Twenty-two false flags come before this branch. It then parses twenty-three
                ' fields.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim value19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim value20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim value21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim value22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' param23 is parsed last. A throw here leaves the accessor exactly as it was
                ' before Execute began.
                Dim value23 = ScriptUtils.ParseAccessorParam(accessor.param23)

                ' Parameters that parse to 1 through 23 make Sum return 276, which is 23 × 24 / 2.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19, value20, value21, value22, value23)
                accessor.result = DoubleType.Result(val)
                ' The flag is raised after the stored result, so the two accessor writes for this
                ' count happen in the same order as in every other branch.
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four-parameter form.
                ws = accessor.prev.result.Obj

                ' Twenty-four fields are read in order. The previous step's object was already
                ' fixed in ws before this first parse.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim value19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim value20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim value21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim value22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim value23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' param24 is the last field read for this count. value24 fills the twenty-fourth
                ' argument slot.
                Dim value24 = ScriptUtils.ParseAccessorParam(accessor.param24)

                ' Twenty-four parameters that each parse to 2.5 make Sum return 60.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19, value20, value21, value22, value23, value24)
                accessor.result = DoubleType.Result(val)
                ' Once this runs, the twenty-four-parameter step is resolved, and no later flag in
                ' the chain is tested.
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five-parameter form.
                ws = accessor.prev.result.Obj

                ' Twenty-five parse calls run before Sum. A throw from any of them stops the
                ' branch right there.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim value19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim value20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim value21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim value22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim value23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim value24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' param25 is read last. Fields beyond it are ignored for a twenty-five-parameter
                ' step.
                Dim value25 = ScriptUtils.ParseAccessorParam(accessor.param25)

                ' Parameters that parse to 1 through 25 make Sum return 325, which is 25 × 26 / 2.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19, value20, value21, value22, value23, value24, value25)
                accessor.result = DoubleType.Result(val)
                ' resolved reflects a completed twenty-five-argument call. An exception before
                ' this line leaves it as it was.
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six-parameter form.
                ws = accessor.prev.result.Obj

                ' Twenty-six fields are parsed here in ascending order. The branch is reached only
                ' after twenty-five false flags.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim value19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim value20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim value21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim value22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim value23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim value24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim value25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' param26 is the final field parsed. A failure here discards twenty-five already
                ' parsed values.
                Dim value26 = ScriptUtils.ParseAccessorParam(accessor.param26)

                ' Twenty-six parameters that each parse to 10 make Sum return 260.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19, value20, value21, value22, value23, value24, value25, value26)
                accessor.result = DoubleType.Result(val)
                ' The flag is set after the twenty-six-argument result is stored, and control then
                ' goes to the Return.
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven-parameter form.
                ws = accessor.prev.result.Obj

                ' Twenty-seven parse calls follow, one per field, in the same order as the
                ' arguments passed below.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim value19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim value20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim value21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim value22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim value23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim value24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim value25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim value26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' param27 is read last. value27 must stay in the twenty-seventh slot of the Sum
                ' call.
                Dim value27 = ScriptUtils.ParseAccessorParam(accessor.param27)

                ' Parameters that parse to 1 through 27 make Sum return 378, which is 27 × 28 / 2.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19, value20, value21, value22, value23, value24, value25, value26, value27)
                accessor.result = DoubleType.Result(val)
                ' resolved is raised only after all twenty-seven parses and the Sum call have
                ' succeeded.
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight-parameter form.
                ws = accessor.prev.result.Obj

                ' Twenty-eight fields are read here, after twenty-seven earlier flags were tested
                ' and found false.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim value19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim value20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim value21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim value22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim value23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim value24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim value25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim value26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim value27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' param28 is the last one parsed. Fields from param29 up are not read for this
                ' count.
                Dim value28 = ScriptUtils.ParseAccessorParam(accessor.param28)

                ' Twenty-eight parameters that each parse to 0.5 make Sum return 14.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19, value20, value21, value22, value23, value24, value25, value26, value27, value28)
                accessor.result = DoubleType.Result(val)
                ' The flag follows the stored twenty-eight-argument result. A failure earlier in
                ' the branch leaves it unchanged.
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine-parameter form.
                ws = accessor.prev.result.Obj

                ' Twenty-nine parse calls run in field order before Sum. This is the second
                ' largest count handled.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim value19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim value20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim value21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim value22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim value23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim value24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim value25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim value26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim value27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim value28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' param29 is read last. Its value takes the final slot of the twenty-nine-argument
                ' call.
                Dim value29 = ScriptUtils.ParseAccessorParam(accessor.param29)

                ' Parameters that parse to 1 through 29 make Sum return 435, which is 29 × 30 / 2.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19, value20, value21, value22, value23, value24, value25, value26, value27, value28, value29)
                accessor.result = DoubleType.Result(val)
                ' Once this line runs, the twenty-nine-parameter step is resolved and only the
                ' Has30Params test remains unevaluated.
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' Thirty-parameter form, the largest count handled. A step with thirty-one or more
                ' parameters matches none of the flags and falls through to the return unchanged.
                ws = accessor.prev.result.Obj

                ' Thirty fields are parsed, param1 through param30. This is the most that any
                ' branch in this method reads.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim value7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim value8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim value9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim value10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim value11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim value12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim value13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim value14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim value15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim value16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim value17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim value18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim value19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim value20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim value21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim value22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim value23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim value24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim value25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim value26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim value27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim value28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim value29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 is parsed last. A throw here comes after twenty-nine successful parses,
                ' and the accessor has not been written yet.
                Dim value30 = ScriptUtils.ParseAccessorParam(accessor.param30)

                ' When the argument lists are edited, the count here has to match the HasNParams
                ' flag that guards the branch. A missing or extra argument would change what Sum
                ' receives without any error at compile time, because the call is late bound.
                Dim val = ws.Sum(value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19, value20, value21, value22, value23, value24, value25, value26, value27, value28, value29, value30)
                ' The thirty-argument result is wrapped and stored the same way as in every
                ' smaller branch. For parameters that parse to 1 through 30, the stored sum is
                ' 465.
                accessor.result = DoubleType.Result(val)
                ' The flag is raised only after thirty successful parses, one Sum call and the
                ' wrap. A failure at any of those points leaves resolved at its prior value.
                accessor.resolved = True
            End If

            ' This returns the same value that was stored on the accessor. When a branch ran, it
            ' is the wrapped sum. When no branch ran, it is whatever accessor.result already held,
            ' possibly Nothing, and resolved has not been set by this call.
            Return accessor.result
        End Function
    End Class
End Class
