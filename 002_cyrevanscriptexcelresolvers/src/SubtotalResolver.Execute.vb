Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Partial Public Class SubtotalResolver

    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_subtotal
        Inherits ElementResolverAction
        ''' <summary>
        ''' Picks the branch that matches the argument count, from 2 to 30, and calls Subtotal
        ''' on the previous step's object with exactly that many arguments. With 0, 1 or more
        ''' than 30 arguments no branch matches. Then nothing is parsed or called, resolved
        ''' keeps its earlier state, and the accessor's existing result is returned unchanged.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The HasNParams checks run top to bottom and the first true one wins. If two of
            ' them could ever be true together, the lower count is used. Each branch spells
            ' out its own argument list. Supporting another count therefore needs a new
            ' branch, a new param field and a new argument list, all kept in step with each
            ' other.
            If accessor.Has2Params Then

                ' The target comes from the step before this one. If accessor.prev or its
                ' result is Nothing, this read throws NullReferenceException before any
                ' argument is parsed. The same holds in every branch below.
                Dim var_obj As Object = accessor.prev.result.Obj

                ' Arguments are parsed in order, param1 first, and all of them before Subtotal
                ' runs. A parse failure in any argument stops the step before the call and
                ' leaves result and resolved as they were.
                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                ' Last parse in the two-argument branch. Only param1 and param2 are read, so the
                ' call below gets exactly two values. Example: a step with arguments A and B makes
                ' two ParseAccessorParam calls, then one Subtotal(A, B).
                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                ' Because var_obj is typed Object, this call is late bound. Subtotal is looked
                ' up at run time by name and by the number of arguments given, so this file
                ' needs Option Strict Off. A target with no Subtotal member, or with one that
                ' does not accept two arguments, fails only here at run time, with an
                ' exception from the late binder.
                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2)
                ' The result is written before resolved is set, so a step marked resolved
                ' holds the value from this call. If Subtotal or the conversion throws, this
                ' branch changes neither field. The exception then leaves the method.
                accessor.result = DoubleType.Result(res)
                ' Set only after a successful call and conversion. A step that matches no
                ' branch never passes through here.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then

                ' Same steps as the two-argument branch, with one more parsed argument. Only
                ' the count differs between branches.
                Dim var_obj As Object = accessor.prev.result.Obj

                ' Starts the three-argument parse chain. Each parse is a separate statement. If
                ' param1 throws, param2 and param3 are never parsed, and the var_obj already read
                ' above is discarded with the other locals as the exception leaves the block.
                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                ' var_p2 goes into the second position of the call below. The argument list of
                ' that call fixes where each value lands, not the order of these Dim lines.
                ' Reordering the parses would change only which parse runs first and so which can
                ' fail first.
                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                ' param3 is the highest field this branch reads. A bad third argument fails only
                ' after the first two have been parsed, and still before any call is made.
                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                ' Example: a step with three arguments, such as a function number and two
                ' ranges, takes this branch and makes one call with three values. param4
                ' onward are not read even if they hold something.
                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3)
                ' res goes straight to DoubleType.Result, and only what that helper returns is
                ' stored, so accessor.result never holds the raw late-bound return. Whatever
                ' accessor.result held before this line is replaced.
                accessor.result = DoubleType.Result(res)
                ' This method never sets resolved back to False. An accessor that arrives already
                ' resolved therefore keeps that flag even when no branch matches its argument
                ' count.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then

                ' Each branch declares its own var_obj and var_p locals. In Visual Basic a Dim
                ' inside an If or ElseIf block is scoped to that block, so every branch can reuse
                ' the same names without clashing. Moving one of these declarations up to method
                ' level would clash with the matching declaration in every other branch.
                Dim var_obj As Object = accessor.prev.result.Obj

                ' Four-argument chain begins. The param fields are read by name, one per line, so
                ' the number of parses must match the four names in the call below. Reading param5
                ' here would parse a value that the four-argument call never receives.
                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                ' param4 is the highest field read in this branch. Example: a step with four
                ' arguments gives four parses, in the order param1, param2, param3, param4, and
                ' then a single four-value call.
                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                ' Four values, in script order. Subtotal receives them by position, so var_p1
                ' stays first in every branch.
                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4)
                ' Of everything built in this block, only the converted result outlives it. The
                ' four parsed locals go out of scope when the block ends at the next ElseIf.
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then

                ' The target is read separately inside each branch. Changing how the previous
                ' step's object is obtained therefore means editing all twenty-nine branches, for
                ' counts 2 to 30, not one shared line.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                ' var_p5 closes the five-argument parse chain. A failure here comes after four
                ' successful parses but still before Subtotal runs, so the accessor is left as it
                ' was.
                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                ' Example: parsed values A, B, C, D and E become Subtotal(A, B, C, D, E). A
                ' late-bound call passes values by position, not by parameter name, so var_p3 must
                ' stay third for the target to receive it as its third argument.
                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5)
                ' The Return at the end of the method hands back accessor.result, so for a
                ' five-argument step the caller receives exactly this converted value.
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then

                ' Reaching this line means the four earlier checks, Has2Params to Has5Params, were
                ' each evaluated and returned false. The checks after Has6Params are never
                ' evaluated for this step.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                ' param6 is the last field parsed here. The work done grows with the argument
                ' count: a six-argument step makes six ParseAccessorParam calls, and a
                ' thirty-argument step makes thirty.
                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                ' One call with six values in param order. Nothing in this branch inspects res
                ' before the conversion below. Whatever the target returns, including Nothing, is
                ' passed to DoubleType.Result as it is.
                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then

                ' Has7Params is the sixth check in the chain, so five checks, Has2Params to
                ' Has6Params, returned false before execution got here.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                ' Seven parses, from param1 to param7. A step whose seventh argument fails to
                ' parse never reaches the call. There is no fallback to a six-value Subtotal.
                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7)
                accessor.result = DoubleType.Result(res)
                ' Once resolved is set, control leaves the If block and goes straight to the
                ' Return. Every remaining ElseIf check is skipped.
                accessor.resolved = True
            ElseIf accessor.Has8Params Then

                ' Eight-argument branch, the seventh check in the chain. Its locals var_p1 to
                ' var_p8 are new variables, unrelated to the locals of the same names in the
                ' branches above.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                ' param8 is the last field read here. Example: eight arguments give parse calls on
                ' param1 through param8 in that order, then Subtotal with eight values in those
                ' positions.
                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then

                ' The object reference is taken before the nine parses. The call below therefore
                ' uses this reference even if accessor.prev.result were replaced while the
                ' arguments are being parsed.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                ' param9 is the ninth and last parse. Nothing is written to the accessor while the
                ' nine values are gathered; the first write comes only after the call returns.
                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then

                ' Ten-argument branch, the ninth HasNParams check. When editing the call below,
                ' check each name against var_p1 to var_p10, because lists this long make a missed
                ' or repeated name easy to overlook.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                ' var_p10, taken from param10, is the last parse. Example: ten arguments mean ten
                ' ParseAccessorParam calls, and the tenth value is the final argument of the call.
                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                ' The call names var_p1 through var_p10 in rising order with none skipped, which
                ' keeps each paramN in position N.
                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then

                ' For an eleven-argument step, ten checks run in total, Has2Params through
                ' Has11Params, and this is the first of them to return true.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                ' param11 closes the chain. Each parsed value lives only in its local. None is
                ' written back to accessor.param11 or to any other param field, so this method
                ' leaves the accessor's raw arguments unchanged.
                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then

                ' Every line in this branch works on the same accessor: prev, the param fields,
                ' result and resolved all belong to it. Of these, only result and resolved are
                ' ever written.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                ' param12 is the last parse. Example: a function number followed by eleven further
                ' values makes twelve arguments and lands in this branch.
                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then

                ' Has13Params is the twelfth check, so eleven checks returned false before this
                ' line.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                ' param13 closes the thirteen-argument chain; the single call comes next.
                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                ' Thirteen values, with positions 1 to 13 taken from param1 to param13.
                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then

                ' None of the branches above reads a param field before its own check succeeds.
                ' The failed checks for a fourteen-argument step therefore cost no parsing; all
                ' fourteen parses happen here.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                ' param14 is the last field read in this branch.
                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then

                ' Fifteen-argument branch, the fourteenth of the twenty-nine branches.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                ' param15 closes this chain. Example: fifteen script arguments give var_p1 to
                ' var_p15 and a call with exactly fifteen values.
                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then

                ' Sixteen-argument branch, the fifteenth check; fourteen checks returned false
                ' before this one.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                ' param16 is the last parse here. param17 and higher are read only by the longer
                ' branches below.
                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16)
                ' The converted sixteen-argument result stored here is the value the caller gets
                ' back from the Return.
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then

                ' var_obj and every var_p are typed Object. That lets each local hold whatever
                ' ParseAccessorParam returns, and it keeps the call below late bound.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                ' param17 closes a chain of seventeen parses.
                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then

                ' Eighteen-argument branch, the seventeenth check in the chain.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                ' param18 is the last of eighteen parses.
                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                ' Eighteen positional values. If an edit dropped one name from this list, only
                ' seventeen values would be sent, and every value after the gap would reach the
                ' target one position earlier.
                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then

                ' Nineteen-argument branch. Eighteen checks run before this point, and this branch
                ' is the eighteenth of the twenty-nine.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                ' param19 is the last field read; nineteen parses run before the call.
                Dim var_p19 As Object = ScriptUtils.[ParseAccessorParam](accessor.param19)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18, var_p19)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then

                ' Twenty-argument branch, the nineteenth check; eighteen checks returned false
                ' first.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                Dim var_p19 As Object = ScriptUtils.[ParseAccessorParam](accessor.param19)

                ' param20 is the last of twenty parses. Example: a step with twenty arguments
                ' makes twenty parse calls here and none in any other branch.
                Dim var_p20 As Object = ScriptUtils.[ParseAccessorParam](accessor.param20)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18, var_p19, var_p20)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then

                ' Twenty-one-argument branch. All twenty-one parses finish before anything is
                ' called, so twenty-one parsed values are held in locals at once.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                Dim var_p19 As Object = ScriptUtils.[ParseAccessorParam](accessor.param19)

                Dim var_p20 As Object = ScriptUtils.[ParseAccessorParam](accessor.param20)

                ' param21 is the last field read in this branch.
                Dim var_p21 As Object = ScriptUtils.[ParseAccessorParam](accessor.param21)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18, var_p19, var_p20, var_p21)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then

                ' For a step with twenty-two arguments, Has22Params is the twenty-first check
                ' evaluated and the first to succeed.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                Dim var_p19 As Object = ScriptUtils.[ParseAccessorParam](accessor.param19)

                Dim var_p20 As Object = ScriptUtils.[ParseAccessorParam](accessor.param20)

                Dim var_p21 As Object = ScriptUtils.[ParseAccessorParam](accessor.param21)

                ' param22 closes the chain; the call that follows takes twenty-two values.
                Dim var_p22 As Object = ScriptUtils.[ParseAccessorParam](accessor.param22)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18, var_p19, var_p20, var_p21, var_p22)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then

                ' Each branch calls ScriptUtils.ParseAccessorParam once per argument by hand.
                ' Changing how arguments are parsed means changing this pattern in all twenty-nine
                ' branches, including the twenty-three lines here.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                Dim var_p19 As Object = ScriptUtils.[ParseAccessorParam](accessor.param19)

                Dim var_p20 As Object = ScriptUtils.[ParseAccessorParam](accessor.param20)

                Dim var_p21 As Object = ScriptUtils.[ParseAccessorParam](accessor.param21)

                Dim var_p22 As Object = ScriptUtils.[ParseAccessorParam](accessor.param22)

                ' param23 is the last parse of the twenty-three-argument branch.
                Dim var_p23 As Object = ScriptUtils.[ParseAccessorParam](accessor.param23)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18, var_p19, var_p20, var_p21, var_p22, var_p23)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then

                ' var_obj comes from accessor.prev, the step before this one. A
                ' twenty-four-argument step still depends on that earlier step having produced an
                ' object.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                Dim var_p19 As Object = ScriptUtils.[ParseAccessorParam](accessor.param19)

                Dim var_p20 As Object = ScriptUtils.[ParseAccessorParam](accessor.param20)

                Dim var_p21 As Object = ScriptUtils.[ParseAccessorParam](accessor.param21)

                Dim var_p22 As Object = ScriptUtils.[ParseAccessorParam](accessor.param22)

                Dim var_p23 As Object = ScriptUtils.[ParseAccessorParam](accessor.param23)

                ' param24 is the highest field read here; twenty-four values go to the call.
                Dim var_p24 As Object = ScriptUtils.[ParseAccessorParam](accessor.param24)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18, var_p19, var_p20, var_p21, var_p22, var_p23, var_p24)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then

                ' The values passed to Subtotal are exactly what ParseAccessorParam returned. No
                ' check or conversion happens between parsing and the call, in this
                ' twenty-five-argument branch or in any other.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                Dim var_p19 As Object = ScriptUtils.[ParseAccessorParam](accessor.param19)

                Dim var_p20 As Object = ScriptUtils.[ParseAccessorParam](accessor.param20)

                Dim var_p21 As Object = ScriptUtils.[ParseAccessorParam](accessor.param21)

                Dim var_p22 As Object = ScriptUtils.[ParseAccessorParam](accessor.param22)

                Dim var_p23 As Object = ScriptUtils.[ParseAccessorParam](accessor.param23)

                Dim var_p24 As Object = ScriptUtils.[ParseAccessorParam](accessor.param24)

                ' param25 is the last parse. Example: twenty-five arguments give twenty-five parse
                ' calls and one late-bound call.
                Dim var_p25 As Object = ScriptUtils.[ParseAccessorParam](accessor.param25)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18, var_p19, var_p20, var_p21, var_p22, var_p23, var_p24, var_p25)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then

                ' Twenty-six-argument branch, the twenty-fifth check; twenty-four checks returned
                ' false before it.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                Dim var_p19 As Object = ScriptUtils.[ParseAccessorParam](accessor.param19)

                Dim var_p20 As Object = ScriptUtils.[ParseAccessorParam](accessor.param20)

                Dim var_p21 As Object = ScriptUtils.[ParseAccessorParam](accessor.param21)

                Dim var_p22 As Object = ScriptUtils.[ParseAccessorParam](accessor.param22)

                Dim var_p23 As Object = ScriptUtils.[ParseAccessorParam](accessor.param23)

                Dim var_p24 As Object = ScriptUtils.[ParseAccessorParam](accessor.param24)

                Dim var_p25 As Object = ScriptUtils.[ParseAccessorParam](accessor.param25)

                ' param26 closes the twenty-six-argument chain.
                Dim var_p26 As Object = ScriptUtils.[ParseAccessorParam](accessor.param26)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18, var_p19, var_p20, var_p21, var_p22, var_p23, var_p24, var_p25, var_p26)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then

                ' Twenty-seven-argument branch. Only three longer branches follow, for 28, 29 and
                ' 30 arguments.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                Dim var_p19 As Object = ScriptUtils.[ParseAccessorParam](accessor.param19)

                Dim var_p20 As Object = ScriptUtils.[ParseAccessorParam](accessor.param20)

                Dim var_p21 As Object = ScriptUtils.[ParseAccessorParam](accessor.param21)

                Dim var_p22 As Object = ScriptUtils.[ParseAccessorParam](accessor.param22)

                Dim var_p23 As Object = ScriptUtils.[ParseAccessorParam](accessor.param23)

                Dim var_p24 As Object = ScriptUtils.[ParseAccessorParam](accessor.param24)

                Dim var_p25 As Object = ScriptUtils.[ParseAccessorParam](accessor.param25)

                Dim var_p26 As Object = ScriptUtils.[ParseAccessorParam](accessor.param26)

                ' param27 is the last field read; param28 to param30 are left to the branches
                ' below.
                Dim var_p27 As Object = ScriptUtils.[ParseAccessorParam](accessor.param27)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18, var_p19, var_p20, var_p21, var_p22, var_p23, var_p24, var_p25, var_p26, var_p27)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then

                ' Twenty-eight-argument branch, the twenty-seventh check in the chain.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                Dim var_p19 As Object = ScriptUtils.[ParseAccessorParam](accessor.param19)

                Dim var_p20 As Object = ScriptUtils.[ParseAccessorParam](accessor.param20)

                Dim var_p21 As Object = ScriptUtils.[ParseAccessorParam](accessor.param21)

                Dim var_p22 As Object = ScriptUtils.[ParseAccessorParam](accessor.param22)

                Dim var_p23 As Object = ScriptUtils.[ParseAccessorParam](accessor.param23)

                Dim var_p24 As Object = ScriptUtils.[ParseAccessorParam](accessor.param24)

                Dim var_p25 As Object = ScriptUtils.[ParseAccessorParam](accessor.param25)

                Dim var_p26 As Object = ScriptUtils.[ParseAccessorParam](accessor.param26)

                Dim var_p27 As Object = ScriptUtils.[ParseAccessorParam](accessor.param27)

                ' param28 is the last of twenty-eight parses in this branch.
                Dim var_p28 As Object = ScriptUtils.[ParseAccessorParam](accessor.param28)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18, var_p19, var_p20, var_p21, var_p22, var_p23, var_p24, var_p25, var_p26, var_p27, var_p28)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then

                ' Second-to-last branch, for a step with twenty-nine arguments, one below the
                ' highest count handled.
                Dim var_obj As Object = accessor.prev.result.Obj

                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                Dim var_p19 As Object = ScriptUtils.[ParseAccessorParam](accessor.param19)

                Dim var_p20 As Object = ScriptUtils.[ParseAccessorParam](accessor.param20)

                Dim var_p21 As Object = ScriptUtils.[ParseAccessorParam](accessor.param21)

                Dim var_p22 As Object = ScriptUtils.[ParseAccessorParam](accessor.param22)

                Dim var_p23 As Object = ScriptUtils.[ParseAccessorParam](accessor.param23)

                Dim var_p24 As Object = ScriptUtils.[ParseAccessorParam](accessor.param24)

                Dim var_p25 As Object = ScriptUtils.[ParseAccessorParam](accessor.param25)

                Dim var_p26 As Object = ScriptUtils.[ParseAccessorParam](accessor.param26)

                Dim var_p27 As Object = ScriptUtils.[ParseAccessorParam](accessor.param27)

                Dim var_p28 As Object = ScriptUtils.[ParseAccessorParam](accessor.param28)

                ' param29 closes the chain. Only the thirty-argument branch reads a field beyond
                ' this one.
                Dim var_p29 As Object = ScriptUtils.[ParseAccessorParam](accessor.param29)

                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18, var_p19, var_p20, var_p21, var_p22, var_p23, var_p24, var_p25, var_p26, var_p27, var_p28, var_p29)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has30Params Then

                ' Last branch. It reads param1 through param30, and param30 is the highest
                ' parameter field this method uses.
                Dim var_obj As Object = accessor.prev.result.Obj

                ' The thirty-argument chain starts with param1 like every other branch, so var_p1
                ' is the first value passed whatever the count.
                Dim var_p1 As Object = ScriptUtils.[ParseAccessorParam](accessor.param1)

                Dim var_p2 As Object = ScriptUtils.[ParseAccessorParam](accessor.param2)

                Dim var_p3 As Object = ScriptUtils.[ParseAccessorParam](accessor.param3)

                Dim var_p4 As Object = ScriptUtils.[ParseAccessorParam](accessor.param4)

                Dim var_p5 As Object = ScriptUtils.[ParseAccessorParam](accessor.param5)

                Dim var_p6 As Object = ScriptUtils.[ParseAccessorParam](accessor.param6)

                Dim var_p7 As Object = ScriptUtils.[ParseAccessorParam](accessor.param7)

                Dim var_p8 As Object = ScriptUtils.[ParseAccessorParam](accessor.param8)

                Dim var_p9 As Object = ScriptUtils.[ParseAccessorParam](accessor.param9)

                Dim var_p10 As Object = ScriptUtils.[ParseAccessorParam](accessor.param10)

                Dim var_p11 As Object = ScriptUtils.[ParseAccessorParam](accessor.param11)

                Dim var_p12 As Object = ScriptUtils.[ParseAccessorParam](accessor.param12)

                Dim var_p13 As Object = ScriptUtils.[ParseAccessorParam](accessor.param13)

                Dim var_p14 As Object = ScriptUtils.[ParseAccessorParam](accessor.param14)

                Dim var_p15 As Object = ScriptUtils.[ParseAccessorParam](accessor.param15)

                Dim var_p16 As Object = ScriptUtils.[ParseAccessorParam](accessor.param16)

                Dim var_p17 As Object = ScriptUtils.[ParseAccessorParam](accessor.param17)

                Dim var_p18 As Object = ScriptUtils.[ParseAccessorParam](accessor.param18)

                Dim var_p19 As Object = ScriptUtils.[ParseAccessorParam](accessor.param19)

                Dim var_p20 As Object = ScriptUtils.[ParseAccessorParam](accessor.param20)

                Dim var_p21 As Object = ScriptUtils.[ParseAccessorParam](accessor.param21)

                Dim var_p22 As Object = ScriptUtils.[ParseAccessorParam](accessor.param22)

                Dim var_p23 As Object = ScriptUtils.[ParseAccessorParam](accessor.param23)

                Dim var_p24 As Object = ScriptUtils.[ParseAccessorParam](accessor.param24)

                Dim var_p25 As Object = ScriptUtils.[ParseAccessorParam](accessor.param25)

                Dim var_p26 As Object = ScriptUtils.[ParseAccessorParam](accessor.param26)

                Dim var_p27 As Object = ScriptUtils.[ParseAccessorParam](accessor.param27)

                Dim var_p28 As Object = ScriptUtils.[ParseAccessorParam](accessor.param28)

                Dim var_p29 As Object = ScriptUtils.[ParseAccessorParam](accessor.param29)

                ' var_p30 is the thirtieth and final parse. All thirty values exist before the
                ' call below.
                Dim var_p30 As Object = ScriptUtils.[ParseAccessorParam](accessor.param30)

                ' This is the widest call the method makes, matching Excel's limit of 30
                ' arguments for Subtotal: a function number followed by up to 29 references. A
                ' step with more arguments matches no branch and is left unresolved.
                Dim res As Object = var_obj.[Subtotal](var_p1, var_p2, var_p3, var_p4, var_p5, var_p6, var_p7, var_p8, var_p9, var_p10, var_p11, var_p12, var_p13, var_p14, var_p15, var_p16, var_p17, var_p18, var_p19, var_p20, var_p21, var_p22, var_p23, var_p24, var_p25, var_p26, var_p27, var_p28, var_p29, var_p30)
                ' The result of the widest call goes through the same DoubleType.Result step as
                ' every narrower branch. The caller therefore gets the same kind of value whatever
                ' the argument count.
                accessor.result = DoubleType.Result(res)
                ' Last flag write in the method. After it, control reaches End If and then the
                ' Return that hands back accessor.result.
                accessor.resolved = True
            End If
            ' Returns the same value that is stored on the accessor. When no branch ran, this
            ' is whatever result the accessor already held before this call.
            Return accessor.result
        End Function
    End Class
End Class
