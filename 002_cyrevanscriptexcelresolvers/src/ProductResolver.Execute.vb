Imports cyrevan.script.common

Partial Public Class ProductResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_product
        Inherits ElementResolverAction

        ''' <summary>
        ''' Resolves a PRODUCT step. It takes the object left by the previous step and calls its
        ''' Product member with the parsed script arguments. The number that comes back is stored as
        ''' this step's result, and the step is marked resolved. Exactly one branch of the ElseIf
        ''' ladder runs: the first whose HasNParams check passes. If none passes, nothing is called,
        ''' accessor.result is left as it was, and resolved is not set here. That happens with no
        ''' arguments and with more than thirty. The ladder stops at thirty because the
        ''' spreadsheet's PRODUCT function takes at most thirty arguments. A thirty-first argument
        ''' cannot simply be appended to the last call.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Branches are checked in ascending order of argument count, and only the first
            ' passing check runs. If the HasNParams checks are changed or reordered, make sure
            ' each count still reaches the branch that passes exactly that many arguments.
            If accessor.Has1Params() Then
                ' ws is declared As Object, so every member call on it is late-bound. This
                ' compiles only while Option Strict is Off. A target without a Product member
                ' fails at runtime, not at build time. accessor.prev and its result must already
                ' be set by the preceding step.
                Dim ws As Object = accessor.prev.result.Obj
                ' Script arguments go through ScriptUtils.ParseAccessorParam before the call.
                ' Product receives the parsed values, not the raw params. Parsing runs from param1
                ' upward, so if any parse throws, Product is never called.
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Single-argument form. One value of 7 gives 7, and one value of 0 gives 0.
                Dim ret As Object = ws.Product(a1)
                ' Product's return arrives as Object. It is stored through DoubleType.Result as
                ' this step's numeric result. If the call above throws, this assignment never runs
                ' and the previous result stays.
                accessor.result = DoubleType.Result(ret)
                ' resolved is set only after the result is stored. A failure anywhere earlier in
                ' the branch leaves the step unresolved by this call.
                accessor.resolved = True
            ElseIf accessor.Has2Params() Then
                ' The target is read before any argument is parsed. If accessor.prev or its result
                ' is Nothing, the member access throws a NullReferenceException before
                ' ParseAccessorParam runs even once.
                Dim ws As Object = accessor.prev.result.Obj
                ' ws and the a locals are declared inside this ElseIf block, so they exist only
                ' within this branch. That lets every branch reuse the same names without a clash,
                ' and no value parsed in one branch can leak into another.
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The param index must match the argument position. If a2 were read from param1 by
                ' mistake, 6 and 7 would give 36 instead of 42, and nothing would raise an error.
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Arguments 1 to 2 are passed positionally in script order. 6 and 7 give 42.
                Dim ret As Object = ws.Product(a1, a2)
                ' The earlier result is replaced, not combined with the new one. A step that held
                ' 5 before and now multiplies -3 and 4 ends up holding -12.
                accessor.result = DoubleType.Result(ret)
                ' This method only ever sets resolved to True and never clears it. A flag that was
                ' already True before the call stays True, even when no branch matches.
                accessor.resolved = True
            ElseIf accessor.Has3Params() Then
                ' The target is looked up again on every call rather than cached on the action. A
                ' change to the previous step's result before the next call is therefore picked up
                ' automatically.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' The three parses run param1, then param2, then param3. If param3 fails, the
                ' values already parsed for param1 and param2 go out of scope unused. The values
                ' 0.5, 0.5 and 8 give 2.
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Arguments 1 to 3 in order. 2, 3 and 4 give 24.
                Dim ret As Object = ws.Product(a1, a2, a3)
                ' The conversion through DoubleType.Result happens once, on the value Product
                ' returns. The parsed arguments themselves are passed to Product as they are and
                ' are not converted in this method.
                accessor.result = DoubleType.Result(ret)
                ' resolved is set inside each branch rather than once after End If, and that
                ' placement is what keeps the no-match case unresolved. If it were moved below End
                ' If, calls with no arguments or more than thirty would be marked resolved too.
                accessor.resolved = True
            ElseIf accessor.Has4Params() Then
                ' Product is the only member of ws used here. The late-bound call succeeds for any
                ' object whose Product accepts these four parsed values, whatever its declared
                ' type.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Only the first four params are read in this branch, and param5 and later are
                ' never touched here. Four 10s give 10000.
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Arguments 1 to 4 in order. 1, 2, 3 and 4 give 24.
                Dim ret As Object = ws.Product(a1, a2, a3, a4)
                ' Apart from the parse calls, result here and resolved on the next line are the
                ' only accessor members this branch assigns directly.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has5Params() Then
                ' The parse count and the call's argument count must agree, at five each. A branch
                ' that parsed five values but passed four would silently drop a factor, turning 1
                ' through 5 into 24 instead of 120.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Five 3s give 243. For plain numbers the order param1 to param5 does not affect
                ' the value, because multiplication is commutative. A wrong index that repeats one
                ' param and skips another still changes the result.
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Arguments 1 to 5 in order. The values 1 through 5 give 120.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5)
                ' DoubleType.Result receives Product's return exactly as the late-bound call
                ' delivered it, with no cast or rounding in between.
                accessor.result = DoubleType.Result(ret)
                ' A matched five-argument call leaves the accessor in the same state as any other
                ' matched branch: a new result and resolved set to True.
                accessor.resolved = True
            ElseIf accessor.Has6Params() Then
                ' ws is never type-checked in this step. Whether the object really exposes a
                ' six-argument Product is only discovered when the call below runs.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Six 3s give 729. If param6 parses to a value that Product rejects, the failure
                ' shows up at the call, after all six parses have already run.
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Arguments 1 to 6 in order. The values 1 through 6 give 720.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6)
                ' For example, 1, 2, 3, 4, 5 and 0.5 give 60, and that value replaces any earlier
                ' result on the accessor.
                accessor.result = DoubleType.Result(ret)
                ' Any validation added after the Product call belongs above this line. Otherwise a
                ' rejected value could still leave the step marked resolved.
                accessor.resolved = True
            ElseIf accessor.Has7Params() Then
                ' The target lookup comes first here as well. A broken chain fails at this line,
                ' before any of the seven parse calls below are made.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' If param6 fails to parse, a1 to a5 have already been computed and a7 has not.
                ' The exception leaves the branch before Product is reached.
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' param7 is the last value read in this branch. Seven 3s give 2187.
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Arguments 1 to 7 in order. The values 1 through 7 give 5040.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7)
                ' After this assignment accessor.result holds the product, not ws. This method
                ' does not carry the target object forward on this accessor.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has8Params() Then
                ' The expression accessor.prev.result.Obj is repeated in all thirty branches. A
                ' change to where the target comes from has to be made in every one of them to
                ' keep all argument counts consistent.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Eight 3s give 6561. If a8 were left out of the call, the result would be 2187,
                ' with no error to show the missing factor.
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Arguments 1 to 8 in order. The values 1 through 8 give 40320.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8)
                ' If DoubleType.Result itself throws on the returned value, this assignment does
                ' not happen. The old result stays and resolved is not set, just as with a failed
                ' parse or call.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has9Params() Then
                ' ws is read once and used once, in the call below. Nothing in the branch
                ' reassigns it between the lookup and the call.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' a9 must come from param9. Reading param8 twice would make 1 through 9 give
                ' 322560 rather than 362880, again without any error.
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Arguments 1 to 9 in order. The values 1 through 9 give 362880.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9)
                ' Nine 3s give 19683, which is stored here as this step's number.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has10Params() Then
                ' The ten-argument form has the same shape as every other branch. Only the number
                ' of parse lines and the number of arguments in the call differ.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Ten 3s give 59049. Ten 0.5s give 0.0009765625, because 0.5 to the tenth power is
                ' 1/1024.
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Arguments 1 to 10 in order. The values 1 through 10 give 3628800.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10)
                ' 3628800 from 1 through 10 is far below 2^53, so a double can hold this integer
                ' exactly.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has11Params() Then
                ' Eleven arguments are handled here. None of the locals from the ten-argument
                ' branch above are visible in this block, even though the names repeat.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Eleven 2s give 2048. If param11 is the only value that parses to 0, the whole
                ' stored result becomes 0.
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Arguments 1 to 11 in order. Ten 1s and one 5 give 5.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11)
                ' The stored number reflects only this call's eleven values. Nothing from an
                ' earlier call's result takes part in the multiplication.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has12Params() Then
                ' The twelve-argument branch reads the same target expression as the other
                ' branches. Because each ElseIf block owns its locals, this ws is a separate
                ' variable from the ws declared in the blocks above.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Twelve 10s give 1E+12, which is past the Int32 range but still an integer a
                ' double holds exactly.
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Arguments 1 to 12 in order. Twelve 2s give 4096.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12)
                ' No rounding step sits between the call and the conversion. 1.5 followed by
                ' eleven 2s gives 3072 exactly.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has13Params() Then
                ' The thirteen-argument path shares no local state with the other paths. The
                ' accessor is the only thing this branch has in common with them.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Thirteen 2s give 8192.
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Arguments 1 to 13 in order. A single 0 among them makes the product 0 whatever
                ' the other twelve are.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13)
                ' A zero product, such as one with a single 0 among the thirteen values, is stored
                ' here in the same way as any other value.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has14Params() Then
                ' Fourteen arguments. ws is used only once in this branch, as the receiver of the
                ' call below.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Fourteen -1s give 1. Thirteen 1s and one -2 give -2.
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Arguments 1 to 14 in order. Fourteen 2s give 16384.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14)
                ' The 16384 from fourteen 2s is stored here. Running the step again with the same
                ' params overwrites it with the same value.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has15Params() Then
                ' Fifteen arguments. A failure at this lookup stops the branch before param1 is
                ' even parsed.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Fifteen -2s give -32768, because fifteen negative factors is an odd count and
                ' the sign stays negative.
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Arguments 1 to 15 in order. Fifteen 2s give 32768.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15)
                ' The number stored here comes from DoubleType.Result, not directly from Product,
                ' so any normalisation that method performs applies to every argument count alike.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has16Params() Then
                ' Sixteen arguments. The target is still expected on the previous step's result,
                ' whatever the number of arguments.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Sixteen 0.5s give 0.0000152587890625, which is 1/65536. A power of two such as
                ' this is exact in a double.
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Arguments 1 to 16 in order. Sixteen 2s give 65536.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16)
                ' Very small products like the one above are stored as they come back. This method
                ' does not clamp or round them toward zero.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has17Params() Then
                ' Seventeen arguments. The branch order above guarantees that this block is
                ' reached only after the checks for one to sixteen arguments have all failed.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Seventeen 2s give 131072. Every param from param1 to param17 is parsed before
                ' any multiplication happens.
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Arguments 1 to 17 in order. Sixteen 1s and one -3 give -3, so a negative
                ' argument carries its sign through.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17)
                ' The sign of the stored value follows the arguments, so the -3 example gives a
                ' negative result.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has18Params() Then
                ' Eighteen arguments. If Product is missing on ws or cannot take eighteen values,
                ' the failure appears at the call and not here.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Eighteen 2s give 262144. With one of those values replaced by 0.5, the result is
                ' 65536.
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Arguments 1 to 18 in order. Eighteen -1s give 1, because an even count of
                ' negatives cancels.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18)
                ' Whichever of the eighteen-argument results is produced, it is written to the
                ' accessor in one assignment, after the whole call has finished.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has19Params() Then
                ' Nineteen arguments. The parse calls below run in source order, from param1 to
                ' param19.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Nineteen 2s give 524288. That is double the eighteen-argument figure, as one
                ' more factor of 2 would suggest.
                Dim a19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Arguments 1 to 19 in order. Nineteen -1s give -1, because an odd count of
                ' negatives keeps the sign.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19)
                ' The -1 from nineteen -1s is stored here as a negative number.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has20Params() Then
                ' Twenty arguments. The lookup of the target is identical to the lookup in the
                ' nineteen-argument branch above.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim a19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Twenty 10s give 1E+20, which is past the Int64 maximum of about 9.22E+18. An
                ' integer type would overflow where the double result does not.
                Dim a20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Arguments 1 to 20 in order. Twenty 2s give 1048576.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20)
                ' 1048576 from twenty 2s is stored here, replacing whatever value the accessor
                ' held before.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has21Params() Then
                ' Twenty-one arguments. This branch is reached only when every HasNParams check
                ' for a smaller count has returned False.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim a19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim a20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Twenty-one 2s give 2097152.
                Dim a21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Arguments 1 to 21 in order. Twenty 1s and one 0.5 give 0.5, so fractions pass
                ' through unrounded.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20, a21)
                ' The 0.5 from the fractional example is stored unchanged. Nothing between the
                ' call and this assignment truncates it to an integer.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has22Params() Then
                ' Twenty-two arguments. As in every branch, ws is read before the arguments and
                ' used only afterwards.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim a19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim a20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim a21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' If param22 is the only param that fails to parse, a1 to a21 have already been
                ' produced and Product is never called.
                Dim a22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Arguments 1 to 22 in order. Twenty-two 1s give 1.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20, a21, a22)
                ' Twenty-two 2s would give 4194304, which is stored here in the same way as the
                ' all-ones result.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has23Params() Then
                ' Twenty-three arguments. The target comes from the previous step, exactly as in
                ' the shorter branches.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim a19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim a20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim a21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim a22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Twenty-three 2s give 8388608.
                Dim a23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Arguments 1 to 23 in order. Twenty-two 1s and one 9 give 9.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20, a21, a22, a23)
                ' The 9 from twenty-two 1s and one 9 is stored here as this step's result.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has24Params() Then
                ' Twenty-four arguments. The lookup, the parses and the call follow the same
                ' sequence as in every other branch.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim a19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim a20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim a21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim a22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim a23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Twenty-three 1s and one -2 give -2. Twenty-four -1s give 1.
                Dim a24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Arguments 1 to 24 in order. Twenty-four 2s give 16777216.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20, a21, a22, a23, a24)
                ' 16777216 is 2^24. Up to that value every integer is exact even in a
                ' single-precision float, and the double used here stays exact much further.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has25Params() Then
                ' Twenty-five arguments. Reaching this block costs twenty-four failed HasNParams
                ' checks before this one passes.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim a19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim a20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim a21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim a22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim a23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim a24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Twenty-five 10s give 1E+25.
                Dim a25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Arguments 1 to 25 in order. Twenty-five 2s give 33554432.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20, a21, a22, a23, a24, a25)
                ' 33554432 from twenty-five 2s is above 2^24 but well within the range where a
                ' double holds every integer exactly.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has26Params() Then
                ' Twenty-six arguments. The target object is shared with the previous step through
                ' accessor.prev and is not created here.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim a19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim a20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim a21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim a22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim a23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim a24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim a25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Twenty-six -1s give 1, and twenty-five 1s with one 3 give 3.
                Dim a26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Arguments 1 to 26 in order. Twenty-six 2s give 67108864.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20, a21, a22, a23, a24, a25, a26)
                ' The 67108864 from twenty-six 2s replaces any earlier value on the accessor in a
                ' single assignment.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has27Params() Then
                ' Twenty-seven arguments. As in all the branches, the local ws exists only for the
                ' duration of this block.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim a19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim a20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim a21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim a22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim a23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim a24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim a25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim a26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Twenty-seven -1s give -1, because the number of negative factors is odd.
                Dim a27 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Arguments 1 to 27 in order. Twenty-seven 2s give 134217728.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20, a21, a22, a23, a24, a25, a26, a27)
                ' 134217728 from twenty-seven 2s is stored here. The value itself does not depend
                ' on which branch produced it.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has28Params() Then
                ' Twenty-eight arguments. If the previous step left no result, this line throws
                ' before any of the twenty-eight parses run.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim a19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim a20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim a21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim a22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim a23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim a24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim a25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim a26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim a27 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Twenty-seven 1s and a single 0 give 0, whichever param holds the 0.
                Dim a28 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Arguments 1 to 28 in order. Twenty-eight 2s give 268435456.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20, a21, a22, a23, a24, a25, a26, a27, a28)
                ' The 268435456 from twenty-eight 2s is 2^28, still far below 2^53, so it is
                ' stored without loss.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has29Params() Then
                ' Twenty-nine arguments. This is the second-widest form and is reached only after
                ' twenty-eight failed checks.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim a19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim a20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim a21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim a22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim a23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim a24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim a25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim a26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim a27 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim a28 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Twenty-nine 3s give 68630377364883. That integer is still small enough for a
                ' double to hold exactly.
                Dim a29 As Object = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Arguments 1 to 29 in order. Twenty-nine 2s give 536870912.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20, a21, a22, a23, a24, a25, a26, a27, a28, a29)
                ' 536870912 from twenty-nine 2s is stored here, replacing the previous result.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has30Params() Then
                ' Thirty arguments. This branch is the last in the ladder, so when its check fails
                ' there is no further branch and the method goes straight to Return.
                Dim ws As Object = accessor.prev.result.Obj
                Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim a8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim a9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim a10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim a11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim a12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim a13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim a14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim a15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim a16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim a17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim a18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim a19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim a20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim a21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim a22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim a23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim a24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim a25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim a26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim a27 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim a28 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim a29 As Object = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 is the last param this method ever reads. There is no code path in this
                ' method that reads a thirty-first.
                Dim a30 As Object = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' This is the widest call PRODUCT accepts: arguments 1 to 30 in order. Thirty 10s
                ' give 1E+30, well past the Int32 range, which is why the result is held as a
                ' double.
                Dim ret As Object = ws.Product(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20, a21, a22, a23, a24, a25, a26, a27, a28, a29, a30)
                ' The 1E+30 from thirty 10s is stored here. Thirty 2s would give 1073741824.
                accessor.result = DoubleType.Result(ret)
                ' This is the final place where resolved can be set. A call that reaches End If
                ' without matching any branch leaves the flag exactly as it was.
                accessor.resolved = True
            End If

            ' This returns the same value stored on the accessor. When no branch matched, it is
            ' whatever accessor.result already held before this step ran.
            Return accessor.result
        End Function

    End Class

End Class
