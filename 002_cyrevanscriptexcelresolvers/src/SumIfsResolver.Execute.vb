Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Partial Public Class SumIfsResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_sumifs
        Inherits ElementResolverAction
        ''' <summary>
        ''' Evaluates SUMIFS on the object produced by the previous step of the accessor chain.
        ''' Exactly one branch runs: the first HasNParams flag that is true, tested from 3 up to 29.
        ''' That branch parses that many script arguments and passes them by position. Nothing here
        ''' catches exceptions, so a failing parse or a failing SumIfs call reaches the caller and
        ''' accessor.resolved keeps its old value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Three arguments is the smallest SUMIFS call: the sum range, one criteria range and
            ' its criterion. This flag is tested first. If several HasNParams flags were ever true
            ' at once, the smallest count would win and the extra arguments would never be read.
            If accessor.Has3Params Then
                ' The target comes from the previous link's result. If Obj is Nothing, the failure
                ' only shows up at the SumIfs call, after every argument has already been parsed.
                Dim obj = accessor.prev.result.Obj
                ' Arguments are parsed one at a time in positional order before the call. If a
                ' later parse fails, the earlier values are discarded and the accessor is left
                ' untouched. Position 1 is the SUMIFS sum range.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Position 2 is the first criteria range and pairs with position 3. In SUMIFS,
                ' criteria range k is always at position 2k.
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Position 3 is the criterion for the range in position 2. Criterion k is always
                ' at position 2k + 1.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                ' This is a late-bound call, so the member name and argument count are resolved at
                ' run time and a mismatch surfaces as an exception here rather than at compile
                ' time. Values go through exactly as parsed; nothing here checks range sizes or
                ' pairing.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3
                )

                ' SumIfs returns a plain Object, and DoubleType.Result wraps it as the numeric
                ' script value. It is stored before resolved is set, so within this method a
                ' resolved accessor always carries its result.
                accessor.result = DoubleType.Result(r)
                ' This line is reached only after parsing and the call both succeeded. Every
                ' earlier failure leaves the flag as it was.
                accessor.resolved = True
                ' Returns the stored wrapped value rather than r, so the caller gets the same
                ' object that was put on the accessor.
                Return accessor.result
            End If
            ' Four arguments are the sum range, one full pair, and a second criteria range at
            ' position 4 with no criterion after it. The count is forwarded unchanged, and SumIfs
            ' alone decides whether to accept it.
            If accessor.Has4Params Then
                ' The previous link is reached through two member reads, prev and then result. If
                ' either of them is Nothing, this line throws before any argument is parsed. That
                ' is earlier than the Obj-is-Nothing failure, which only shows at the call.
                Dim obj = accessor.prev.result.Obj
                ' This branch parses param1 again on its own. The three-argument branch shares no
                ' locals with this one, and it either returned already or never ran.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Each paramN local reads the accessor field with the same number. If one local
                ' were renumbered without its field, every later criteria pair would shift.
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Position 3 is criterion 1 ((3 - 1) / 2 = 1). With four arguments, positions 2
                ' and 3 form the only complete pair.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Position 4 is criteria range 2 (4 = 2 × 2). In this branch nothing follows it.
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The order must stay 1 to 4, because SUMIFS binds every argument by position and
                ' has no named criteria.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4
                )

                ' r goes to DoubleType.Result with no test of its type or value here. If the wrap
                ' throws, the assignment never happens and accessor.result keeps its previous
                ' value.
                accessor.result = DoubleType.Result(r)
                ' This flag changes only after all four parses, the call and the wrap have
                ' returned.
                accessor.resolved = True
                ' Returning ends Execute, so Has5Params through Has29Params are never tested when
                ' Has4Params is true.
                Return accessor.result
            End If
            ' Five arguments give the sum range plus two full pairs: (5 - 1) / 2 = 2.
            If accessor.Has5Params Then
                ' Obj is read once into a local before parsing starts, so the object that receives
                ' SumIfs is the one the chain held at this moment.
                Dim obj = accessor.prev.result.Obj
                ' The first four parses repeat those of the four-argument branch. Only position 5
                ' is new, and the two branches never both run for one accessor.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Criteria range 1 sits at position 2 (2 = 2 × 1), as in every branch.
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1 at position 3 closes pair 1. Criteria range 2 follows at position 4.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Position 4 is criteria range 2 (4 = 2 × 2). Unlike the four-argument branch,
                ' here it gets its criterion at position 5.
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Position 5 is criterion 2 ((5 - 1) / 2 = 2), applied to the range at position 4.
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Pair 1 is positions 2 and 3, and pair 2 is positions 4 and 5. Swapping any two
                ' arguments changes which criterion applies to which range.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5
                )

                ' With five arguments, r holds whatever the two-pair call returned. It is wrapped
                ' unchanged, with no rounding or conversion in this method.
                accessor.result = DoubleType.Result(r)
                ' The accessor is marked resolved only after five parses, the call and the wrap
                ' have all succeeded.
                accessor.resolved = True
                ' Leaves Execute with the two-pair result. No later HasNParams flag is consulted.
                Return accessor.result
            End If
            ' Six arguments give the sum range, two full pairs, and a trailing criteria range at
            ' position 6. This count is passed through as is.
            If accessor.Has6Params Then
                ' The six-argument case reads the same source as every other branch: the Obj of
                ' the previous accessor's result. A wrong object in the chain therefore fails the
                ' same way at every count.
                Dim obj = accessor.prev.result.Obj
                ' Position 1 is the sum range. A script that grows from five to six arguments
                ' keeps this value in the same place.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1 ((3 - 1) / 2 = 1), applied to the range parsed just above.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Position 5 is criterion 2 ((5 - 1) / 2 = 2). It closes pair 2 before the
                ' trailing range at position 6.
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Position 6 is criteria range 3 (6 = 2 × 3), with no criterion after it in this
                ' branch.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Worked mapping for six values: param1 is the sum range, (param2, param3) and
                ' (param4, param5) are full pairs, and param6 is criteria range 3 on its own.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6
                )

                ' This overwrites any value accessor.result held before Execute was called. The
                ' old value is lost only when every step up to here has succeeded.
                accessor.result = DoubleType.Result(r)
                ' Flag set after the store, just as in the shorter branches.
                accessor.resolved = True
                ' The six-argument result goes back to the caller, and the remaining twenty-three
                ' flags are skipped.
                Return accessor.result
            End If
            ' Seven arguments give the sum range plus three pairs: (7 - 1) / 2 = 3.
            If accessor.Has7Params Then
                ' If prev.result.Obj is not an object that exposes SumIfs, nothing fails here. The
                ' late-bound call below is where it fails, after all seven parses.
                Dim obj = accessor.prev.result.Obj
                ' The sum range is parsed first. ParseAccessorParam runs in ascending position
                ' order, one call per argument.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Criteria range 2, position 4 (4 = 2 × 2).
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Criterion 2, position 5 ((5 - 1) / 2 = 2).
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Position 6 is criteria range 3 (6 = 2 × 3). Its criterion is parsed next, which
                ' makes this the third full pair.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Position 7 is criterion 3 ((7 - 1) / 2 = 3), applied to the range at position 6.
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Three ranges are tested here, at positions 2, 4 and 6. A cell of the sum range
                ' is counted only when all three of its criteria hold.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7
                )

                ' The seven-argument call returned r. It is wrapped and stored in one assignment,
                ' which is skipped entirely if the wrap throws.
                accessor.result = DoubleType.Result(r)
                ' Set only on the success path. An exception anywhere in this branch leaves the
                ' flag as it was.
                accessor.resolved = True
                ' Ends the method for seven arguments.
                Return accessor.result
            End If
            ' Eight arguments give the sum range, three full pairs, and criteria range 4 at
            ' position 8 with no criterion after it.
            If accessor.Has8Params Then
                ' The chain is read for eight arguments. The local obj is used only for the single
                ' SumIfs call below.
                Dim obj = accessor.prev.result.Obj
                ' The sum range is parsed, the same as in the seven-argument branch.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1 at position 3, paired with range 1 at position 2.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Criterion 2 at position 5, paired with range 2 at position 4.
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Position 7 is criterion 3 ((7 - 1) / 2 = 3), which closes pair 3. Position 8
                ' after it has no partner.
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Position 8 is criteria range 4 (8 = 2 × 4), unpaired in this branch.
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight values: the sum range, pairs (2,3), (4,5) and (6,7), and the lone criteria
                ' range 4 at position 8. Whether SumIfs accepts this count is left to the callee.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8
                )

                ' Wrap and store the eight-argument result.
                accessor.result = DoubleType.Result(r)
                ' The accessor is marked resolved after the store.
                accessor.resolved = True
                ' Returns, so Has9Params and every higher flag are left untested.
                Return accessor.result
            End If
            ' Nine arguments give the sum range plus four pairs: (9 - 1) / 2 = 4.
            If accessor.Has9Params Then
                ' Nine arguments start from the same chain read. If prev.result changed between
                ' calls to Execute, each call sees its current Obj.
                Dim obj = accessor.prev.result.Obj
                ' Sum range, position 1.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1 at position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Criterion 2 at position 5.
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Criterion 3 at position 7 ((7 - 1) / 2 = 3).
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Position 8 is criteria range 4 (8 = 2 × 4). Its criterion is read next at
                ' position 9.
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Position 9 is criterion 4 ((9 - 1) / 2 = 4), applied to the range at position 8.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Four criteria ranges are at positions 2, 4, 6 and 8, each followed directly by
                ' its criterion.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9
                )

                ' Wraps the four-pair result. The wrapped object, not r, becomes the accessor's
                ' value.
                accessor.result = DoubleType.Result(r)
                ' Flag goes true only after the nine-argument path has fully succeeded.
                accessor.resolved = True
                ' Leaves Execute for nine arguments.
                Return accessor.result
            End If
            ' Ten arguments give the sum range, four full pairs, and criteria range 5 at position
            ' 10 with nothing after it.
            If accessor.Has10Params Then
                ' The ten-argument branch reads the same prev.result.Obj as the others. A Nothing
                ' prev throws here, before the first parse.
                Dim obj = accessor.prev.result.Obj
                ' Position 1 is the sum range. It is the only argument that is neither a criteria
                ' range nor a criterion.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Criterion 2, position 5.
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Criterion 3, position 7.
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Position 9 is criterion 4 ((9 - 1) / 2 = 4). It is the last complete pair before
                ' the unpaired range at 10.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Position 10 is criteria range 5 (10 = 2 × 5), unpaired in this branch.
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten values in order: the sum range, four pairs at (2,3) through (8,9), and
                ' criteria range 5 at position 10.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10
                )

                ' Wrap and store the ten-argument result. If this wrap throws, accessor.result is
                ' not assigned.
                accessor.result = DoubleType.Result(r)
                ' The accessor is marked resolved.
                accessor.resolved = True
                ' Returns, so the flags from 11 upward are not checked.
                Return accessor.result
            End If
            ' Eleven arguments give the sum range plus five pairs: (11 - 1) / 2 = 5.
            If accessor.Has11Params Then
                ' The chain is read for eleven arguments. Because it happens before parsing, a
                ' failure here means no ParseAccessorParam call runs at all.
                Dim obj = accessor.prev.result.Obj
                ' Sum range.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Criteria range 1 at position 2. Every even position from 2 to 10 in this branch
                ' is a criteria range.
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Criteria range 2 at position 4.
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3 at position 6.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Criteria range 4 at position 8.
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Criteria range 5 at position 10 (10 = 2 × 5). It is paired with the criterion
                ' parsed next.
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Position 11 is criterion 5 ((11 - 1) / 2 = 5), applied to the range at position
                ' 10.
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' All eleven values are passed in parse order. Every HasNParams branch uses the
                ' same positional mapping, so a script can add a pair without moving the earlier
                ' arguments.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11
                )

                ' Wrap the five-pair result.
                accessor.result = DoubleType.Result(r)
                ' Flag set after the wrap, as in every branch.
                accessor.resolved = True
                ' Leaves Execute, so the twelve-argument branch and beyond are skipped.
                Return accessor.result
            End If
            ' Twelve arguments give the sum range, five full pairs, and criteria range 6 at
            ' position 12 with no criterion after it.
            If accessor.Has12Params Then
                ' Twelve arguments begin with the same single read of prev.result.Obj. It is held
                ' for the call at the end.
                Dim obj = accessor.prev.result.Obj
                ' Sum range, re-parsed for this branch.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1 at position 3. Odd positions from 3 to 11 hold the criteria here.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Criterion 3 at position 7 ((7 - 1) / 2 = 3).
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4 at position 9.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Position 11 is criterion 5 ((11 - 1) / 2 = 5). It closes pair 5, and position 12
                ' after it stays unpaired.
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Position 12 is criteria range 6 (12 = 2 × 6), unpaired in this branch.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve values: the sum range, pairs (2,3) to (10,11), and criteria range 6 alone
                ' at position 12. Passing them in any other order would change which criterion
                ' meets which range.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12
                )

                ' Wraps the twelve-argument result. The wrapped value replaces whatever
                ' accessor.result held before.
                accessor.result = DoubleType.Result(r)
                ' Flag set only on success.
                accessor.resolved = True
                ' Ends the method for twelve arguments.
                Return accessor.result
            End If
            ' Thirteen arguments give the sum range plus six pairs: (13 - 1) / 2 = 6.
            If accessor.Has13Params Then
                ' The chain is read for thirteen arguments. The object must expose SumIfs by that
                ' name at run time, or the call below throws.
                Dim obj = accessor.prev.result.Obj
                ' Sum range.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3 at position 6 (6 = 2 × 3).
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Criteria range 4 at position 8.
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Criteria range 5 at position 10.
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Position 12 is criteria range 6 (12 = 2 × 6). Its criterion at 13 completes the
                ' sixth pair.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Position 13 is criterion 6 ((13 - 1) / 2 = 6), applied to the range at position
                ' 12.
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Six criteria ranges are at the even positions 2 through 12, each followed by its
                ' criterion at the next odd position.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13
                )

                ' Wraps the six-pair result.
                accessor.result = DoubleType.Result(r)
                ' The accessor is resolved after thirteen parses and one call.
                accessor.resolved = True
                ' Returns. The higher flags are not tested.
                Return accessor.result
            End If
            ' Fourteen arguments give the sum range, six full pairs, and criteria range 7 at
            ' position 14 with nothing after it.
            If accessor.Has14Params Then
                ' Fourteen arguments read the same previous-link object. The local holds it
                ' through all fourteen parses.
                Dim obj = accessor.prev.result.Obj
                ' Position 1, the sum range.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Criterion 2, position 5.
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Criterion 3, position 7.
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4, position 9.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Criterion 5, position 11.
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Position 13 is criterion 6 ((13 - 1) / 2 = 6). It ends the sixth pair, and
                ' position 14 follows with no partner.
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Position 14 is criteria range 7 (14 = 2 × 7), unpaired in this branch.
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Fourteen values: the sum range, six pairs ending at (12,13), and criteria range
                ' 7 at position 14. This unpaired count goes to the callee as is.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14
                )

                ' Wrap and store. A throw here leaves the earlier accessor.result in place.
                accessor.result = DoubleType.Result(r)
                ' The accessor is marked resolved.
                accessor.resolved = True
                ' Leaves Execute for fourteen arguments.
                Return accessor.result
            End If
            ' Fifteen arguments give the sum range plus seven pairs: (15 - 1) / 2 = 7.
            If accessor.Has15Params Then
                ' Fifteen arguments start with the chain read. If this throws, no parse and no
                ' call happen.
                Dim obj = accessor.prev.result.Obj
                ' Sum range.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1 at position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3 at position 6.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Criteria range 4 at position 8.
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Criteria range 5 at position 10.
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Criteria range 6 at position 12.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Position 14 is criteria range 7 (14 = 2 × 7), paired with the criterion at 15.
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Position 15 is criterion 7 ((15 - 1) / 2 = 7), applied to the range at position
                ' 14.
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Seven pairs are tested together. The sum counts a cell only when every one of
                ' the seven criteria matches it.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15
                )

                ' Wraps the seven-pair result.
                accessor.result = DoubleType.Result(r)
                ' Flag set after the store.
                accessor.resolved = True
                ' Returns, so the sixteen-argument branch is never reached when this flag is set.
                Return accessor.result
            End If
            ' Sixteen arguments give the sum range, seven full pairs, and criteria range 8 at
            ' position 16 with no criterion after it.
            If accessor.Has16Params Then
                ' Sixteen arguments read the same Obj. The object is fixed before the first of
                ' sixteen parses.
                Dim obj = accessor.prev.result.Obj
                ' Sum range, position 1.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Criterion 2, position 5.
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Criterion 3, position 7.
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4, position 9.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Criterion 5, position 11.
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Criterion 6, position 13.
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Position 15 is criterion 7 ((15 - 1) / 2 = 7). It closes pair 7 before the lone
                ' range at 16.
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Position 16 is criteria range 8 (16 = 2 × 8), unpaired in this branch.
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Sixteen values: the sum range, seven pairs from (2,3) to (14,15), and criteria
                ' range 8 at position 16. Only SumIfs decides whether it accepts them.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16
                )

                ' Wraps the sixteen-argument result. The wrapped object is what both the accessor
                ' and the caller receive.
                accessor.result = DoubleType.Result(r)
                ' The accessor is resolved on success only.
                accessor.resolved = True
                ' Ends the method for sixteen arguments.
                Return accessor.result
            End If
            ' Seventeen arguments give the sum range plus eight pairs: (17 - 1) / 2 = 8.
            If accessor.Has17Params Then
                ' The chain is read for seventeen arguments. A missing prev link throws here, and
                ' none of the seventeen parses runs.
                Dim obj = accessor.prev.result.Obj
                ' Sum range.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3 at position 6.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Criteria range 4 at position 8.
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Criteria range 5 at position 10.
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Criteria range 6 at position 12.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Criteria range 7 at position 14.
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Position 16 is criteria range 8 (16 = 2 × 8). Its criterion at 17 is parsed
                ' next.
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Position 17 is criterion 8 ((17 - 1) / 2 = 8), applied to the range at position
                ' 16.
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Eight criteria ranges are at positions 2, 4, 6, 8, 10, 12, 14 and 16, each
                ' followed by its criterion.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17
                )

                ' Wraps the eight-pair result.
                accessor.result = DoubleType.Result(r)
                ' Flag set after the result is stored.
                accessor.resolved = True
                ' Returns. Flags 18 through 29 stay untested.
                Return accessor.result
            End If
            ' Eighteen arguments give the sum range, eight full pairs, and criteria range 9 at
            ' position 18 with nothing after it.
            If accessor.Has18Params Then
                ' Eighteen arguments read the same previous-link object, once, before parsing.
                Dim obj = accessor.prev.result.Obj
                ' Sum range, position 1.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Criterion 2, position 5.
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Criterion 3, position 7.
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4, position 9.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Criterion 5, position 11.
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Criterion 6, position 13.
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Criterion 7, position 15.
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Position 17 is criterion 8 ((17 - 1) / 2 = 8). It finishes pair 8, and position
                ' 18 stays unpaired.
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Position 18 is criteria range 9 (18 = 2 × 9), unpaired in this branch.
                Dim param18 =
           ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Eighteen values: the sum range, eight pairs up to (16,17), and criteria range 9
                ' alone at position 18.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17,
                                                   param18
                )

                ' Wrap and store the eighteen-argument result.
                accessor.result = DoubleType.Result(r)
                ' The accessor is marked resolved.
                accessor.resolved = True
                ' Leaves Execute for eighteen arguments.
                Return accessor.result
            End If
            ' Nineteen arguments give the sum range plus nine pairs: (19 - 1) / 2 = 9.
            If accessor.Has19Params Then
                ' Nineteen arguments start from the same chain read. The object is captured before
                ' the nineteen parses begin.
                Dim obj = accessor.prev.result.Obj
                ' Sum range.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3, position 6.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Criteria range 4, position 8.
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Criteria range 5, position 10.
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Criteria range 6, position 12.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Criteria range 7, position 14.
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Criteria range 8, position 16.
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Position 18 is criteria range 9 (18 = 2 × 9). Its criterion at 19 completes the
                ' ninth pair.
                Dim param18 =
           ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Position 19 is criterion 9 ((19 - 1) / 2 = 9), applied to the range at position
                ' 18.
                Dim param19 =
           ScriptUtils.ParseAccessorParam(accessor.param19)
                ' All nineteen values are parsed before this call is made. A failure in any one
                ' parse means SumIfs is never called for this accessor.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17,
                                                   param18,
                                                   param19
                )

                ' Wraps the nine-pair result.
                accessor.result = DoubleType.Result(r)
                ' The flag is set after the store.
                accessor.resolved = True
                ' Returns, so the twenty-argument branch and every higher one are skipped.
                Return accessor.result
            End If
            ' Twenty arguments give the sum range, nine full pairs, and criteria range 10 at
            ' position 20 with no criterion after it.
            If accessor.Has20Params Then
                ' The chain is read for twenty arguments. Obj is held in a local and used only for
                ' the single call below.
                Dim obj = accessor.prev.result.Obj
                ' Sum range, position 1.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Criterion 2, position 5.
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Criterion 3, position 7.
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4, position 9.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Criterion 5, position 11.
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Criterion 6, position 13.
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Criterion 7, position 15.
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Criterion 8, position 17.
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 =
           ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Position 19 is criterion 9 ((19 - 1) / 2 = 9). It closes pair 9 ahead of the
                ' unpaired range at 20.
                Dim param19 =
           ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Position 20 is criteria range 10 (20 = 2 × 10), unpaired in this branch.
                Dim param20 =
           ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Twenty values: the sum range, nine pairs from (2,3) to (18,19), and criteria
                ' range 10 at position 20, passed unchanged to the late-bound call.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17,
                                                   param18,
                                                   param19,
                                                   param20
                )

                ' Wrap and store. If the wrap throws, accessor.result is left as it was.
                accessor.result = DoubleType.Result(r)
                ' The accessor is resolved.
                accessor.resolved = True
                ' Ends the method for twenty arguments.
                Return accessor.result
            End If
            ' Twenty-one arguments give the sum range plus ten pairs: (21 - 1) / 2 = 10.
            If accessor.Has21Params Then
                ' Twenty-one arguments read the same previous-link Obj. A Nothing prev stops the
                ' branch here.
                Dim obj = accessor.prev.result.Obj
                ' Sum range.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1 at position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3, position 6.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Criteria range 4, position 8.
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Criteria range 5, position 10.
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Criteria range 6, position 12.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Criteria range 7, position 14.
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Criteria range 8, position 16.
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Criteria range 9, position 18.
                Dim param18 =
           ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 =
           ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Position 20 is criteria range 10 (20 = 2 × 10), paired with the criterion parsed
                ' next.
                Dim param20 =
           ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Position 21 is criterion 10 ((21 - 1) / 2 = 10), applied to the range at
                ' position 20.
                Dim param21 =
           ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Ten pairs follow the sum range. Pair k is at positions 2k and 2k + 1, so pair 10
                ' is at 20 and 21.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17,
                                                   param18,
                                                   param19,
                                                   param20,
                                                   param21
                )

                ' Wraps the ten-pair result.
                accessor.result = DoubleType.Result(r)
                ' Flag set after the result is stored.
                accessor.resolved = True
                ' Returns, leaving flags 22 through 29 untested.
                Return accessor.result
            End If
            ' Twenty-two arguments give the sum range, ten full pairs, and criteria range 11 at
            ' position 22 with nothing after it.
            If accessor.Has22Params Then
                ' The chain is read for twenty-two arguments, once, before any parse.
                Dim obj = accessor.prev.result.Obj
                ' Sum range, position 1.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Criterion 2, position 5.
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Criterion 3, position 7.
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4, position 9.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Criterion 5, position 11.
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Criterion 6, position 13.
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Criterion 7, position 15.
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Criterion 8, position 17.
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param18 =
           ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Criterion 9, position 19.
                Dim param19 =
           ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 =
           ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Position 21 is criterion 10 ((21 - 1) / 2 = 10). It ends pair 10, and position
                ' 22 has no partner after it.
                Dim param21 =
           ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Position 22 is criteria range 11 (22 = 2 × 11), unpaired in this branch.
                Dim param22 =
           ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Twenty-two values: the sum range, ten pairs ending at (20,21), and criteria
                ' range 11 on its own at position 22.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17,
                                                   param18,
                                                   param19,
                                                   param20,
                                                   param21,
                                                   param22
                )

                ' Wrap and store the twenty-two-argument result.
                accessor.result = DoubleType.Result(r)
                ' The accessor is marked resolved.
                accessor.resolved = True
                ' Leaves Execute.
                Return accessor.result
            End If
            ' Twenty-three arguments give the sum range plus eleven pairs: (23 - 1) / 2 = 11.
            If accessor.Has23Params Then
                ' Twenty-three arguments begin with the same single chain read. Its object
                ' receives the eleven-pair call.
                Dim obj = accessor.prev.result.Obj
                ' Sum range.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3, position 6.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4, position 9 ((9 - 1) / 2 = 4).
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Criteria range 6, position 12.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Criterion 7, position 15.
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Criteria range 9, position 18.
                Dim param18 =
           ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 =
           ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 =
           ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Criterion 10, position 21.
                Dim param21 =
           ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Position 22 is criteria range 11 (22 = 2 × 11), paired with the criterion at 23.
                Dim param22 =
           ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Position 23 is criterion 11 ((23 - 1) / 2 = 11), applied to the range at
                ' position 22.
                Dim param23 =
           ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Eleven criteria are applied together. Pair 11 sits at positions 22 and 23,
                ' directly after pair 10 at 20 and 21.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17,
                                                   param18,
                                                   param19,
                                                   param20,
                                                   param21,
                                                   param22,
                                                   param23
                )

                ' Wraps the eleven-pair result.
                accessor.result = DoubleType.Result(r)
                ' The flag is set after the store.
                accessor.resolved = True
                ' Returns. The twenty-four-argument branch is not reached.
                Return accessor.result
            End If
            ' Twenty-four arguments give the sum range, eleven full pairs, and criteria range 12
            ' at position 24 with no criterion after it.
            If accessor.Has24Params Then
                ' The chain is read for twenty-four arguments. The object is fixed before the
                ' first of twenty-four parses.
                Dim obj = accessor.prev.result.Obj
                ' Sum range, position 1.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3, position 6.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4, position 9.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Criteria range 6, position 12.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Criterion 7, position 15.
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Criteria range 9, position 18.
                Dim param18 =
           ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 =
           ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 =
           ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Criterion 10, position 21.
                Dim param21 =
           ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 =
           ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Position 23 is criterion 11 ((23 - 1) / 2 = 11). It closes pair 11, and position
                ' 24 stays unpaired.
                Dim param23 =
           ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Position 24 is criteria range 12 (24 = 2 × 12), unpaired in this branch.
                Dim param24 =
           ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Twenty-four values: the sum range, eleven pairs up to (22,23), and criteria
                ' range 12 alone at position 24.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17,
                                                   param18,
                                                   param19,
                                                   param20,
                                                   param21,
                                                   param22,
                                                   param23,
                                                   param24
                )

                ' Wrap and store the twenty-four-argument result.
                accessor.result = DoubleType.Result(r)
                ' The accessor is resolved on success only.
                accessor.resolved = True
                ' Ends the method for twenty-four arguments.
                Return accessor.result
            End If
            ' Twenty-five arguments give the sum range plus twelve pairs: (25 - 1) / 2 = 12.
            If accessor.Has25Params Then
                ' Twenty-five arguments read the same previous-link object. If that read throws,
                ' none of the twenty-five parses runs.
                Dim obj = accessor.prev.result.Obj
                ' Sum range.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3, position 6.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4, position 9.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Criteria range 6, position 12.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Criterion 7, position 15.
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Criteria range 9, position 18.
                Dim param18 =
           ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 =
           ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 =
           ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Criterion 10, position 21.
                Dim param21 =
           ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 =
           ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Criterion 11, position 23.
                Dim param23 =
           ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Position 24 is criteria range 12 (24 = 2 × 12). Its criterion at 25 completes
                ' the twelfth pair.
                Dim param24 =
           ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Position 25 is criterion 12 ((25 - 1) / 2 = 12), applied to the range at
                ' position 24.
                Dim param25 =
           ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Twelve pairs follow the sum range. The last pair is at positions 24 and 25, by
                ' the rule that pair k sits at 2k and 2k + 1.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17,
                                                   param18,
                                                   param19,
                                                   param20,
                                                   param21,
                                                   param22,
                                                   param23,
                                                   param24,
                                                   param25
                )

                ' Wraps the twelve-pair result.
                accessor.result = DoubleType.Result(r)
                ' Flag set after the store.
                accessor.resolved = True
                ' Returns, skipping flags 26 through 29.
                Return accessor.result
            End If
            ' Twenty-six arguments give the sum range, twelve full pairs, and criteria range 13 at
            ' position 26 with nothing after it.
            If accessor.Has26Params Then
                ' The chain is read for twenty-six arguments, once, ahead of parsing.
                Dim obj = accessor.prev.result.Obj
                ' Sum range, position 1.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3, position 6.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4, position 9.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Criteria range 6, position 12.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Criterion 7, position 15.
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Criteria range 9, position 18.
                Dim param18 =
           ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 =
           ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 =
           ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Criterion 10, position 21.
                Dim param21 =
           ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 =
           ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 =
           ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Criteria range 12, position 24.
                Dim param24 =
           ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Position 25 is criterion 12 ((25 - 1) / 2 = 12). It closes pair 12 before the
                ' lone range at 26.
                Dim param25 =
           ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Position 26 is criteria range 13 (26 = 2 × 13), unpaired in this branch.
                Dim param26 =
           ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Twenty-six values: the sum range, twelve pairs ending at (24,25), and criteria
                ' range 13 on its own at position 26.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17,
                                                   param18,
                                                   param19,
                                                   param20,
                                                   param21,
                                                   param22,
                                                   param23,
                                                   param24,
                                                   param25,
                                                   param26
                )

                ' Wrap and store. A throw here leaves accessor.result unchanged.
                accessor.result = DoubleType.Result(r)
                ' The accessor is marked resolved.
                accessor.resolved = True
                ' Leaves Execute for twenty-six arguments.
                Return accessor.result
            End If
            ' Twenty-seven arguments give the sum range plus thirteen pairs: (27 - 1) / 2 = 13.
            If accessor.Has27Params Then
                ' Twenty-seven arguments read the same Obj. It must expose SumIfs at run time, or
                ' the call at the end throws.
                Dim obj = accessor.prev.result.Obj
                ' Sum range.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3, position 6.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4, position 9.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Criteria range 6, position 12.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Criterion 7, position 15.
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Criteria range 9, position 18.
                Dim param18 =
           ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 =
           ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 =
           ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Criterion 10, position 21.
                Dim param21 =
           ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 =
           ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 =
           ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Criteria range 12, position 24.
                Dim param24 =
           ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 =
           ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Position 26 is criteria range 13 (26 = 2 × 13), paired with the criterion at 27.
                Dim param26 =
           ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Position 27 is criterion 13 ((27 - 1) / 2 = 13), applied to the range at
                ' position 26.
                Dim param27 =
           ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Thirteen pairs are applied together. Pair 13 sits at positions 26 and 27.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17,
                                                   param18,
                                                   param19,
                                                   param20,
                                                   param21,
                                                   param22,
                                                   param23,
                                                   param24,
                                                   param25,
                                                   param26,
                                                   param27
                )

                ' Wraps the thirteen-pair result.
                accessor.result = DoubleType.Result(r)
                ' The flag is set after the store.
                accessor.resolved = True
                ' Returns, so only the twenty-eight and twenty-nine branches are left untested.
                Return accessor.result
            End If
            ' Twenty-eight arguments give the sum range, thirteen full pairs, and criteria range
            ' 14 at position 28 with no criterion after it.
            If accessor.Has28Params Then
                ' The chain is read for twenty-eight arguments, once, before parsing.
                Dim obj = accessor.prev.result.Obj
                ' Sum range, position 1.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3, position 6.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4, position 9.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Criteria range 6, position 12.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Criterion 7, position 15.
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Criteria range 9, position 18.
                Dim param18 =
           ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 =
           ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 =
           ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Criterion 10, position 21.
                Dim param21 =
           ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 =
           ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 =
           ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Criteria range 12, position 24.
                Dim param24 =
           ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 =
           ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param26 =
           ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Position 27 is criterion 13 ((27 - 1) / 2 = 13). It ends pair 13, and position
                ' 28 follows unpaired.
                Dim param27 =
           ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Position 28 is criteria range 14 (28 = 2 × 14), unpaired in this branch.
                Dim param28 =
           ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Twenty-eight values: the sum range, thirteen pairs up to (26,27), and criteria
                ' range 14 alone at position 28.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17,
                                                   param18,
                                                   param19,
                                                   param20,
                                                   param21,
                                                   param22,
                                                   param23,
                                                   param24,
                                                   param25,
                                                   param26,
                                                   param27,
                                                   param28
                )

                ' Wrap and store the twenty-eight-argument result.
                accessor.result = DoubleType.Result(r)
                ' The accessor is resolved.
                accessor.resolved = True
                ' Ends the method. Only the twenty-nine-argument branch remains below.
                Return accessor.result
            End If
            ' Twenty-nine is the highest count handled here: the sum range plus fourteen pairs,
            ' (29 - 1) / 2 = 14. There is no branch after this one, so a call with more arguments
            ' falls through to the final return.
            If accessor.Has29Params Then
                ' The last branch reads the chain exactly as all the others do. A Nothing prev
                ' throws here before any of the twenty-nine parses.
                Dim obj = accessor.prev.result.Obj
                ' Sum range, position 1.
                Dim param1 =
                            ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 =
                            ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Criterion 1, position 3.
                Dim param3 =
           ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 =
           ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 =
           ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Criteria range 3, position 6.
                Dim param6 =
           ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 =
           ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 =
           ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Criterion 4, position 9.
                Dim param9 =
           ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 =
           ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 =
           ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Criteria range 6, position 12.
                Dim param12 =
           ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 =
           ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 =
           ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Criterion 7, position 15.
                Dim param15 =
           ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param16 =
           ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param17 =
           ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Criteria range 9, position 18.
                Dim param18 =
           ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param19 =
           ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param20 =
           ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Criterion 10, position 21.
                Dim param21 =
           ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param22 =
           ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param23 =
           ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Criteria range 12, position 24.
                Dim param24 =
           ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param25 =
           ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param26 =
           ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Criterion 13, position 27.
                Dim param27 =
           ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Position 28 is criteria range 14 (28 = 2 × 14), paired with the final criterion
                ' parsed next.
                Dim param28 =
           ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Position 29 is criterion 14 ((29 - 1) / 2 = 14), applied to the range at
                ' position 28. It is the last accessor parameter this method reads.
                Dim param29 =
           ScriptUtils.ParseAccessorParam(accessor.param29)
                ' This is the widest call in the method: 29 positional arguments, with pair 14 at
                ' positions 28 and 29.
                Dim r As Object = obj.SumIfs(param1,
                                                   param2,
                                                   param3,
                                                   param4,
                                                   param5,
                                                   param6,
                                                   param7,
                                                   param8,
                                                   param9,
                                                   param10,
                                                   param11,
                                                   param12,
                                                   param13,
                                                   param14,
                                                   param15,
                                                   param16,
                                                   param17,
                                                   param18,
                                                   param19,
                                                   param20,
                                                   param21,
                                                   param22,
                                                   param23,
                                                   param24,
                                                   param25,
                                                   param26,
                                                   param27,
                                                   param28,
                                                   param29
                )

                ' Wraps the fourteen-pair result, the largest call in the method.
                accessor.result = DoubleType.Result(r)
                ' The flag is set after the store. This is the last place in Execute where
                ' resolved changes.
                accessor.resolved = True
                ' Returns the twenty-nine-argument result. The fall-through return below is
                ' reached only when none of the flags was set.
                Return accessor.result
            End If
            ' This line is reached only when none of the flags from 3 to 29 is set. Nothing is
            ' parsed and SumIfs is not called. resolved is not changed, and whatever
            ' accessor.result already held is returned as is.
            Return accessor.result
        End Function
    End Class

End Class
