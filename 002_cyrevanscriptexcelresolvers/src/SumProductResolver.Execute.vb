Imports cyrevan.script.common

Partial Public Class SumProductResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_sumproduct
        Inherits ElementResolverAction

        ''' <summary>
        ''' Resolves one SUMPRODUCT step. It takes the object left by the previous step, parses
        ''' each script argument, and calls that object's SumProduct with the same number of
        ''' arguments. On success the step holds the number and is marked resolved. Whichever
        ''' branch runs, the value handed back is accessor.result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' m is typed Object, so every SumProduct call below is bound at run time. If the
            ' previous step left an object with no SumProduct that accepts this many
            ' arguments, the call throws here rather than failing to compile.
            Dim m As Object
            ' In every branch m0 holds the parsed param1.
            Dim m0 As Object
            ' m1 holds the value SumProduct returns, not the second argument. The second
            ' argument is kept in m1a, and from the third argument on, mK holds param(K+1).
            ' Declaring another m1 inside a branch would not compile, because m1 already
            ' exists at method level.
            Dim m1 As Object
            ' The tests run from one argument upward, and only the first true test runs its
            ' branch. If several HasNParams tests are true at once, the smallest count wins.
            ' If none is true, nothing is called, result keeps its earlier value, and resolved
            ' is not set.
            If accessor.Has1Params Then
                ' This is read before any argument is parsed. A step with no prev, or a prev
                ' with no result, throws here and stays unresolved.
                m = accessor.prev.result.Obj
                ' Arguments are parsed in script order, starting with param1. If any parse
                ' throws, the branch stops before SumProduct is called, so Excel never sees a
                ' partial argument list.
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With a single array SUMPRODUCT just totals its elements, so a range holding
                ' 1, 2 and 3 gives 6.
                m1 = m.SumProduct(m0)
                ' The result is written before the resolved flag. If SumProduct or
                ' DoubleType.Result throws, the step keeps its earlier result and is not
                ' marked resolved.
                accessor.result = DoubleType.Result(m1)
                ' This is set only after the new result is stored, so a step seen as resolved
                ' after this method returns holds the value of this call.
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                ' Every branch repeats the same five steps: read prev, parse the arguments,
                ' call, store, mark resolved. Only the number of parsed arguments and the
                ' argument list differ, so a change to one branch has to be made in all
                ' thirty.
                m = accessor.prev.result.Obj
                ' Only param1 goes into the method-level m0. Every later argument gets a local
                ' declared inside its own ElseIf block. Each ElseIf block is a separate scope in
                ' Visual Basic, so m1a, m2 and the rest can be declared again in every branch
                ' without a name clash, and none of them lives past its branch.
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The second argument is named m1a because m1 is already taken by the result.
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' SUMPRODUCT multiplies the arrays element by element and adds the products.
                ' Ranges holding 1, 2, 3 and 4, 5, 6 give 1*4 + 2*5 + 3*6 = 32. Excel reports
                ' #VALUE! when the arrays differ in size; if that surfaces as an exception
                ' here, the step stays unresolved.
                m1 = m.SumProduct(m0, m1a)
                ' The raw value from SumProduct is passed straight to DoubleType.Result and kept
                ' nowhere else. A caller sees it only through what that call returns and this line
                ' stores.
                accessor.result = DoubleType.Result(m1)
                ' This is the only line that can mark a two-argument step resolved. If reading
                ' prev, either parse, the call or the conversion throws, control never gets here.
                accessor.resolved = True

            ElseIf accessor.Has3Params Then
                ' Nothing checks that prev.result.Obj is set. If it is Nothing, this read still
                ' succeeds and all three arguments are parsed. The failure shows up only at the
                ' late-bound call, which cannot invoke a member on Nothing.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' If this parse throws, the value already parsed into m0 is dropped with the rest
                ' of the method's locals. Nothing is written to the accessor.
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' From the third argument on, the local's number is one below the param
                ' number: m2 holds param3.
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Three arguments: m0, m1a, m2. The list must name each local declared in this
                ' branch once, in param order, or an argument is dropped or passed twice.
                m1 = m.SumProduct(m0, m1a, m2)
                ' SUMPRODUCT multiplies matching elements across all three arrays before adding.
                ' With ranges holding 1, 2 and 3, 4 and 5, 6, the products are 1*3*5 = 15 and
                ' 2*4*6 = 48, so m1 receives 63 before DoubleType.Result sees it.
                accessor.result = DoubleType.Result(m1)
                ' Control gets here only after the three parses, the call and the store all
                ' succeed. A three-argument step that fails anywhere above keeps its earlier
                ' result and its earlier resolved flag.
                accessor.resolved = True

            ElseIf accessor.Has4Params Then
                ' A four-argument step reaches this branch only when Has1Params, Has2Params and
                ' Has3Params were all false. The chain stops at the first true test and never
                ' looks further down.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' param4 is the last argument parsed here, so three parse calls have already run.
                ' If this one throws, those three values are dropped and the call below never
                ' happens.
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' With single cells, each array has one element and SUMPRODUCT reduces to the
                ' product of the values. Cells holding 2, 3, 4 and 5 give 2*3*4*5 = 120.
                m1 = m.SumProduct(m0, m1a, m2, m3)
                accessor.result = DoubleType.Result(m1)
                ' As in every branch, this flag is set with no check of the value stored above. A
                ' zero or negative total still counts as resolved.
                accessor.resolved = True

            ElseIf accessor.Has5Params Then
                ' m is read from prev again on every call, not cached. If prev's result changes
                ' between calls, this step calls SumProduct on the new object.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Five parse calls run in script order, param1 to param5, before the target is
                ' invoked. param5 lands in m4, and none of the five values is checked or converted
                ' before it is passed on.
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Multiplication is commutative, so swapping two names in this list leaves the
                ' total unchanged, but naming m4 twice or leaving it out does not. With five
                ' single cells 1, 2, 3, 4 and 5 the total is 120. Passing m3 in place of m4 would
                ' give 1*2*3*4*4 = 96 with no error raised.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4)
                accessor.result = DoubleType.Result(m1)
                ' Five-argument steps end here. Control then skips every remaining ElseIf test and
                ' goes straight to the return below.
                accessor.resolved = True

            ElseIf accessor.Has6Params Then
                ' This method never reads scope, context or resolver. The object whose SumProduct
                ' is called comes only from the previous step's result, for six arguments as for
                ' every other count.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Excel's SUMPRODUCT counts non-numeric entries as zero. A text cell in any of
                ' these six arrays therefore makes the product for its position zero rather than
                ' causing a failure.
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six arrays {1, 2} give 1*1*1*1*1*1 + 2*2*2*2*2*2 = 1 + 64 = 65. Each position
                ' multiplies its six entries, then the two products are added.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5)
                accessor.result = DoubleType.Result(m1)
                ' The six-argument branch ends here. Its locals m1a to m5 go out of scope at the
                ' next ElseIf, which is why the next branch can declare them again.
                accessor.resolved = True

            ElseIf accessor.Has7Params Then
                ' Seven arguments reach here only after six earlier tests were false. Each call
                ' evaluates the HasNParams tests one by one from the top, so a step with more
                ' arguments runs more tests before its branch starts.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' An array of 1s and 0s can act as a mask. With values {10, 20, 30}, weights {1,
                ' 2, 3} and five more arrays all {1, 0, 1}, the total is 10*1 + 0 + 30*3 = 100.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6)
                ' DoubleType.Result gets the Object from the late-bound call exactly as returned.
                ' This method does no numeric check or rounding of its own before storing it.
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has8Params Then
                ' m, m0 and m1 live at method level but are set afresh in whichever branch runs.
                ' Nothing from an earlier call or another branch carries into this eight-argument
                ' call.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' param8 fills m7. Every parsed value is typed Object, so nothing is type-checked
                ' at parse time. A value SumProduct cannot accept shows up as an error only when
                ' the late-bound call runs.
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight arrays of matching length, such as {1, 2, 3} in each, give 1 + 2^8 + 3^8 =
                ' 1 + 256 + 6561 = 6818.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7)
                accessor.result = DoubleType.Result(m1)
                ' After eight arguments the flag is set and every later ElseIf is skipped. The
                ' method then returns whatever accessor.result now holds.
                accessor.resolved = True

            ElseIf accessor.Has9Params Then
                ' The read of prev sits inside each branch, not before the chain. When no test
                ' matches, prev is never touched, so a step without prev fails only if one of the
                ' tests was true.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' param9 is the last value parsed here. If this parse throws, eight parse calls
                ' have already run and their values are dropped with the branch's locals.
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Nine arguments: m0, m1a, then m2 to m8 for param3 to param9.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8)
                ' The value given to DoubleType.Result is whatever the late-bound SumProduct
                ' returned, typed Object. This method does not check that it is numeric before
                ' passing it on.
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has10Params Then
                ' The object found in prev decides at run time which SumProduct is called. Nothing
                ' in this class names the type of m.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' m9 takes param10. Ten ParseAccessorParam calls have run by the end of this line,
                ' and each result goes to the call below as it was returned.
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments: m0, m1a, then m2 to m9 for param3 to param10.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9)
                ' Ten-argument steps end here. Whatever DoubleType.Result returned for this call
                ' is now in accessor.result, which the return below reads.
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has11Params Then
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' From here the local names have two digits. m10 holds param11, while param10 is
                ' still in m9.
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Eleven single cells each holding 2 multiply to 2^11 = 2048. Each argument is a
                ' one-element array, so SUMPRODUCT has just one product to add.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has12Params Then
                ' Twelve arguments means eleven Has tests were false before this one. The prev
                ' read happens before any of the twelve parses, so the object is fixed before the
                ' arguments are built.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' param12 goes into m11. Nothing keeps the twelve values after the call; once the
                ' branch ends they go out of scope.
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve arrays each holding 1, 0, 1 give 1 + 0 + 1 = 2. Each position multiplies
                ' twelve equal entries, so positions one and three give 1 and position two gives
                ' 0.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has13Params Then
                ' Once Has13Params is true, all thirteen params are parsed with no further check
                ' on any of them.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' param13 lands in m12, the thirteenth and last value. The call below lists m0,
                ' m1a and then the eleven locals m2 to m12.
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' If any one of the thirteen arrays holds 0 at a position, that position's product
                ' is 0 however large the others are. Twelve arrays {5, 1} and one {0, 1} give 0 +
                ' 1 = 1.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has14Params Then
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' m13 holds the result of the fourteenth parse call. If this parse throws, the
                ' step is left exactly as it was before this call.
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Fourteen arrays of {1, 2} give 1 + 2^14 = 1 + 16384 = 16385. The total grows
                ' fast with the number of arguments, and the whole Object goes to
                ' DoubleType.Result as returned.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has15Params Then
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' param15 is parsed last into m14. The fifteen values reach the call in the same
                ' order as param1 to param15.
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Negative entries are multiplied in as they are. Fifteen single cells all holding
                ' -1 give (-1)^15 = -1, and that negative total is stored and marked resolved.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has16Params Then
                ' Sixteen parse calls follow this read, all before the target is invoked. An
                ' argument that fails to parse leaves the object in m untouched and uncalled.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Fractions work the same way. Sixteen arrays of {0.5} multiply to 0.5^16, about
                ' 0.0000153, which SumProduct returns as a single value for DoubleType.Result.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has17Params Then
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' param17 fills m16. Because all seventeen are parsed before the call, a bad
                ' param17 is found only after sixteen other parses have run.
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Arrays may have more than one row. Seventeen 2-by-2 ranges are multiplied cell
                ' by cell across all seventeen, and the four resulting products are added.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has18Params Then
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' m17 takes param18. This is the eighteenth parse and the last one before the
                ' call.
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' With eighteen single cells of which one holds 0, the product is 0 whatever the
                ' other seventeen hold. That 0 is stored as a normal resolved result.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has19Params Then
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' param19 goes into m18. The nineteen values are passed by position, so their
                ' meaning to SUMPRODUCT is set only by their place in the list.
                Dim m18 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Nineteen arrays each holding 1 and 3 give 1 + 3^19 = 1 + 1162261467 =
                ' 1162261468.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17, m18)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has20Params Then
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim m18 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' m19 takes param20, the twentieth and last parse in this branch. If it throws,
                ' the nineteen values parsed before it are discarded.
                Dim m19 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Twenty arguments: m0, m1a, then m2 to m19 for param3 to param20.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17, m18, m19)
                ' Only the converted total is written to accessor.result. The twenty input values
                ' are not kept on the step.
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has21Params Then
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim m18 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim m19 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' param21 lands in m20. Each ElseIf block declares the same run of names again, so
                ' m20 here has nothing to do with the m20 of the branches below.
                Dim m20 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Twenty-one arrays {2, 1} give 2^21 + 1 = 2097152 + 1 = 2097153. Each extra
                ' argument doubles the first term, which gives a quick way to spot a dropped name
                ' in this list.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17, m18, m19, m20)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has22Params Then
                ' For twenty-two arguments, as for every count, the object read here is the one
                ' whose SumProduct is called. m is not changed again between this line and the
                ' call.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim m18 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim m19 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim m20 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' param22 goes into m21. Twenty-two parse calls have run by the end of this line.
                Dim m21 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' The twenty-two names must match the twenty-two declarations above. A name that
                ' refers to a local of another branch would not compile, because that local is out
                ' of scope here.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17, m18, m19, m20, m21)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has23Params Then
                ' Twenty-three arguments: m0 and m1a first, then m2 to m22 for param3 to param23,
                ' the same layout the earlier branches use.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim m18 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim m19 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim m20 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim m21 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' m22 takes param23. Parsing runs from param1 to param23, and the call list
                ' follows the same order.
                Dim m22 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Twenty-three single cells each holding 1 give 1. More generally, all-one inputs
                ' total the number of positions, whatever the argument count.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17, m18, m19, m20, m21, m22)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has24Params Then
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim m18 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim m19 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim m20 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim m21 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim m22 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' m23 holds param24. Every local in this branch is assigned exactly once, on the
                ' line that declares it.
                Dim m23 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Twenty-four arrays, where one holds {3, 4} and the rest hold {1, 1}, give 3 + 4
                ' = 7. The all-one arrays leave each position's product unchanged.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17, m18, m19, m20, m21, m22, m23)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has25Params Then
                ' The twenty-five-argument branch reads prev before its twenty-five parses. If the
                ' read throws, none of the parses runs.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim m18 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim m19 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim m20 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim m21 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim m22 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim m23 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' param25 goes into m24. Once this line finishes, twenty-five ParseAccessorParam
                ' calls have run for this step in this call.
                Dim m24 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Suppose m24 held {2, 3}, the rest held {1, 1}, and m24 were named in place of
                ' one of the others. The total would go from 2 + 3 = 5 to 2*2 + 3*3 = 13, with no
                ' error raised.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17, m18, m19, m20, m21, m22, m23, m24)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has26Params Then
                ' Twenty-six arguments: m0, m1a, then m2 to m25 for param3 to param26.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim m18 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim m19 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim m20 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim m21 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim m22 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim m23 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim m24 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' m25 takes param26. The names in this branch run from m2 to m25 with none
                ' skipped.
                Dim m25 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Mixing arrays of {1, 0} and {0, 1} among the twenty-six gives 0 whenever both
                ' kinds appear. Each position then has a zero somewhere in its product.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17, m18, m19, m20, m21, m22, m23, m24, m25)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has27Params Then
                ' For a twenty-seven-argument step, twenty-seven tests are checked in order before
                ' this branch runs: the twenty-six above and this one.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim m18 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim m19 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim m20 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim m21 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim m22 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim m23 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim m24 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim m25 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' param27 fills m26. If this last parse throws, twenty-six already parsed values
                ' are dropped and the step is left as it was.
                Dim m26 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Twenty-seven arrays of {1, -1} give 1 + (-1)^27 = 1 - 1 = 0. That 0 is stored
                ' and marked resolved like any other total.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17, m18, m19, m20, m21, m22, m23, m24, m25, m26)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has28Params Then
                ' Twenty-eight arguments: m0, m1a, then m2 to m27 for param3 to param28.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim m18 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim m19 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim m20 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim m21 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim m22 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim m23 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim m24 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim m25 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim m26 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' m27 takes param28. With m0 and m1a, the branch now holds twenty-eight parsed
                ' values.
                Dim m27 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' With twenty-eight single cells holding 1 except one holding 7, the total is 7. A
                ' different total in a case like this points to a name missing from, or repeated
                ' in, this list.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17, m18, m19, m20, m21, m22, m23, m24, m25, m26, m27)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has29Params Then
                ' Twenty-nine arguments: m0, m1a, then m2 to m28 for param3 to param29. The object
                ' read here must offer a SumProduct that takes all twenty-nine.
                m = accessor.prev.result.Obj
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim m18 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim m19 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim m20 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim m21 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim m22 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim m23 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim m24 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim m25 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim m26 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim m27 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' param29 lands in m28. The twenty-nine-argument branch is the second to last in
                ' the chain.
                Dim m28 As Object = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Twenty-nine arrays of {0.1} give 0.1^29. A tiny total like this is stored and
                ' marked resolved the same way as a large one.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17, m18, m19, m20, m21, m22, m23, m24, m25, m26, m27, m28)
                accessor.result = DoubleType.Result(m1)
                accessor.resolved = True

            ElseIf accessor.Has30Params Then
                ' This thirty-argument branch is the last one. A step with more arguments runs
                ' only if one of the tests above is true for it. Otherwise nothing is called
                ' and the step stays unresolved.
                m = accessor.prev.result.Obj
                ' The thirty-argument branch is entered only when all twenty-nine earlier tests
                ' were false. Its param1 parse follows the prev read, as in every other branch.
                m0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim m1a As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim m2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim m3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim m4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim m5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim m6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim m7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim m8 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim m9 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim m10 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim m11 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim m12 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim m13 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim m14 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim m15 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim m16 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim m17 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim m18 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim m19 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim m20 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim m21 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim m22 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim m23 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim m24 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim m25 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim m26 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim m27 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim m28 As Object = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 is the highest param this method reads, and it lands in m29.
                Dim m29 As Object = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' Thirty arguments: m0, m1a, then m2 to m29 for param3 to param30. The list
                ' must name each of these once, in that order.
                m1 = m.SumProduct(m0, m1a, m2, m3, m4, m5, m6, m7, m8, m9, m10, m11, m12, m13, m14, m15, m16, m17, m18, m19, m20, m21, m22, m23, m24, m25, m26, m27, m28, m29)
                ' The thirty-argument total is stored the same way the other branches store
                ' theirs, through DoubleType.Result, with no extra step for the larger count.
                accessor.result = DoubleType.Result(m1)
                ' After this line, control falls to End If and the return below. No other branch
                ' can run in the same call, so the resolved flag is set at most once per call.
                accessor.resolved = True

            End If
            ' This is returned even when no branch matched. In that case the caller gets
            ' whatever result held before this call, and resolved is unchanged.
            Return accessor.result
        End Function
    End Class
End Class
