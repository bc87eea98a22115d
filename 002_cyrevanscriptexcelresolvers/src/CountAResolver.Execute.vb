Imports cyrevan.script.common
Imports cyrevan.script.excel

Partial Public Class CountAResolver
    Inherits AbstractExcelResolver

    Public Partial Class action_worksheetfunction_counta
        Inherits ElementResolverAction

        ''' <summary>
        ''' Evaluates CountA on the worksheet-function object held in the previous accessor's
        ''' result, passing between one and thirty parsed script arguments. It stores the wrapped
        ''' count on the accessor and marks the accessor resolved. Every branch takes the same steps
        ''' in the same order: read the target object, parse each argument, call CountA, wrap and
        ''' store the result, then set resolved. Nothing here catches exceptions, so a failure in
        ''' any step reaches the caller with the accessor's result and resolved flag unchanged.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The flags are tested one at a time from one argument upward, and only the first true
            ' one runs its branch. If two flags were ever true together, the smaller count would
            ' win and the extra arguments would not reach CountA.
            If accessor.Has1Params Then
                ' The target object is read before any argument is parsed. A missing previous
                ' accessor or previous result therefore raises a null-reference error here, before
                ' ParseAccessorParam runs for any argument.
                Dim obj = accessor.prev.result.Obj
                ' Each script argument goes through ScriptUtils.ParseAccessorParam exactly once.
                ' This branch reads only param1; higher slots are not read even if set.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' CountA's return value is wrapped by DoubleType.Result before being stored, so
                ' code reading accessor.result gets the wrapped value rather than the raw number.
                ' If CountA throws, this assignment never happens and the accessor keeps its
                ' earlier result.
                accessor.result = DoubleType.Result(obj.CountA(param1))
                ' Set only after the result is stored, so any code that sees resolved as True also
                ' sees the new count. An exception from parsing or from CountA leaves resolved
                ' untouched.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' Each branch declares its own obj and param locals inside its ElseIf block, so
                ' these are new variables. The one-argument branch's obj is out of scope here,
                ' which is why the previous accessor's result is read again.
                Dim obj = accessor.prev.result.Obj
                ' Arguments are parsed in ascending order, param1 first, and each parsed value is
                ' passed to CountA in the same position it was read from.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' This parse runs only after param1's parse has returned. If param1's parse
                ' throws, accessor.param2 is never handed to ParseAccessorParam.
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Worked example: the first argument covers five cells of which three are
                ' non-empty, and the second covers two non-empty cells. CountA gives 3 + 2 = 5,
                ' and the accessor stores it wrapped as the double 5.0.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2))
                ' A two-argument call marks the accessor resolved here, and only when Has1Params
                ' tested false and Has2Params tested true. Once this branch runs, no later flag is
                ' tested.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' Trace for three arguments: Has1Params and Has2Params test false, Has3Params
                ' tests true, and control enters here. The target again comes from the previous
                ' accessor, while the current accessor supplies only the arguments.
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' accessor.param3 is first read in this branch. The one- and two-argument branches
                ' never read it, whatever it holds.
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' The three parsed values reach CountA as three separate arguments in slot order,
                ' not gathered into one array or collection.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3))
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' For four arguments, three flag tests fail before this one. The earlier lines
                ' only test flags on accessor, so this line is the first place the call touches
                ' accessor.prev.
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' param4 is the last slot this branch reads. Values in accessor.param5 or higher
                ' are not parsed and have no effect on the count.
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Worked example: four arguments whose non-empty counts are 1, 0, 2 and 1 give a
                ' total of 4. DoubleType.Result wraps that 4 before it replaces accessor.result.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4))
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' A five-argument call reaches this read after four false flag tests. Each extra
                ' argument adds one more test ahead of its branch, so a thirty-argument call
                ' passes twenty-nine tests first.
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' If this fifth parse throws, param1 to param4 have already been parsed. They are
                ' only locals, so they are dropped as the exception leaves the method, and nothing
                ' reaches CountA.
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5))
                ' After this assignment control leaves the If block and goes to the return, so
                ' Has6Params through Has30Params are not evaluated for a five-argument call.
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six arguments enter here. In whichever branch runs, accessor.prev.result.Obj is
                ' read once, and no branch reads it a second time.
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' There is one ParseAccessorParam call per slot, from param1 to param6, and none
                ' is skipped when a slot holds an empty or missing value. What such a slot parses
                ' to is decided inside ParseAccessorParam.
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Positions are preserved: the value parsed from accessor.param6 is CountA's sixth
                ' argument. Reordering the locals in this call changes which script argument sits
                ' in each position.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6))
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Seven arguments: six flag tests fail first. obj is whatever the preceding
                ' accessor produced, so the count is run against that object and not against
                ' anything held on the current accessor.
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Each ParseAccessorParam call here receives only its own accessor slot. param4's
                ' parse is given nothing from param1 to param3.
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' CountA gets exactly seven values, matching the seven parse calls above. In every
                ' branch the number of parse calls equals the number of CountA arguments.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7))
                ' For a seven-argument call this is the last statement before the final return
                ' hands back the wrapped count just stored.
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Eight arguments land here. The target read sits inside each branch rather than
                ' above the If, so a call that matches no flag never touches accessor.prev at all.
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' param8 is the highest slot read for an eight-argument call, and the slots above
                ' it stay unread.
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Worked example: eight single-cell arguments, all non-empty, make CountA return
                ' 8. That 8 is stored through DoubleType.Result as the new accessor.result.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8))
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine arguments pass eight false tests before this block. As in every branch, the
                ' read of the previous accessor still comes before any of the nine parses.
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' param9 is the last one-digit slot. From the ten-argument branch onward, the
                ' locals and accessor slots have two-digit names but are read the same way.
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9))
                ' Storing the result before this flag matters here as in the other branches. If
                ' the two lines were swapped and CountA threw, a nine-argument call would leave
                ' resolved True next to the old result.
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Ten arguments: nine flag tests fail before this one. The same three steps
                ' follow, only with ten parse calls between the target read and CountA.
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' param10 completes the list for this branch and is parsed after param9. A failure
                ' in any earlier slot therefore stops parsing before this line.
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Worked example: ten single-cell arguments, four of them empty, give 10 − 4 = 6,
                ' so accessor.result becomes the wrapped 6.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10))
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven arguments enter here. obj is read before any parse, so a null previous
                ' accessor fails at this line even when all eleven slots would parse without
                ' error.
                Dim obj = accessor.prev.result.Obj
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
                ' param11 is parsed only in this branch and in the branches for twelve or more
                ' arguments.
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' The eleven parsed values go to CountA in slot order. CountA's return is passed
                ' straight to DoubleType.Result with no local in between, so the raw number is not
                ' kept anywhere else.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11))
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve arguments enter here after eleven false tests. The block's locals, obj
                ' and param1 to param12, are scoped to this ElseIf and end with it, so nothing
                ' carries over to a later call of Execute.
                Dim obj = accessor.prev.result.Obj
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
                ' param12 is parsed last. If it throws, the eleven values already parsed are
                ' dropped, and accessor.result keeps the value it had before Execute was called.
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Worked example: twelve arguments that each count as 1 give 12. That 12 is stored
                ' as the wrapped value the final return hands back.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12))
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen arguments: twelve flag tests fail first. The target is then read from
                ' the previous accessor's result exactly as in the shorter branches.
                Dim obj = accessor.prev.result.Obj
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
                ' param13 is the highest slot in this branch, and the accessor's fourteenth and
                ' later slots are left unread.
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Thirteen values go to CountA. The locals declared above and the names passed
                ' here have to grow together when a branch is edited, or a parsed value goes
                ' unused.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13))
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen arguments: thirteen false tests come before this read. The read runs
                ' before accessor.param1 is parsed, so the target is fetched even when the first
                ' argument later fails to parse.
                Dim obj = accessor.prev.result.Obj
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
                ' param14 is parsed only in the branches for fourteen or more arguments.
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Worked example: fourteen arguments, two of them empty single cells and the rest
                ' counting 1 each, give 14 − 2 = 12, which is stored wrapped.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14))
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen arguments reach this block after fourteen false flag tests. The target
                ' read and the parses that follow match the shorter branches line for line.
                Dim obj = accessor.prev.result.Obj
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
                ' Parsing stops at param15 here, so a fifteen-argument call makes exactly fifteen
                ' ParseAccessorParam calls, one per slot.
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Worked example: fifteen arguments, of which three are empty cells, give 15 − 3 =
                ' 12 from CountA before wrapping.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15))
                ' resolved becomes True here to end the fifteen-argument path, and the method then
                ' returns the result just stored.
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen arguments: fifteen flag tests fail before this one, and the same target
                ' read opens the block.
                Dim obj = accessor.prev.result.Obj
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
                ' param16 is the last of sixteen parse calls. An exception from any of them leaves
                ' both accessor.result and accessor.resolved as they were before Execute began.
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Worked example: sixteen arguments that count 1, 1, 0 and then thirteen more 1s
                ' give 1 + 1 + 0 + 13 = 15, which is wrapped before storage.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16))
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen arguments pass sixteen false tests and then the same target read as
                ' every other branch.
                Dim obj = accessor.prev.result.Obj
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
                ' In this branch each local paramK holds the parse of accessor.paramK with the
                ' same K, up to param17. Nothing is shifted or renumbered.
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Seventeen values are passed to one CountA call, so the count for all seventeen
                ' arguments comes back as a single number and is wrapped once.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17))
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen arguments: seventeen flag tests fail first. The earlier branches'
                ' locals are out of scope, so this block declares its own obj and eighteen
                ' parameters.
                Dim obj = accessor.prev.result.Obj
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
                ' param18 is the final parse here. Until this line returns, CountA has not been
                ' called, and the accessor is still unchanged.
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Worked example: eighteen arguments, six of them empty single cells, give 18 − 6
                ' = 12 from CountA, stored as the wrapped value.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18))
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen arguments: eighteen flag tests fail before this block, which reads the
                ' previous accessor's result first.
                Dim obj = accessor.prev.result.Obj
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
                ' param19 is the last slot read for nineteen arguments. Slots 20 to 30 are not
                ' consulted on this path.
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' The nineteen parsed values go to CountA in the same order they were parsed,
                ' param1 first and param19 last.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19))
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty arguments reach here after nineteen false flag tests. Only the number of
                ' parse lines separates this block from the two-argument one.
                Dim obj = accessor.prev.result.Obj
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
                ' param20 closes the twenty parse calls. A failure here means nineteen values were
                ' parsed and then discarded without being passed on.
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Worked example: twenty single-cell arguments, five of them empty, give 20 − 5 =
                ' 15, which DoubleType.Result wraps before storage.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20))
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one arguments: twenty flag tests fail first, then the target is read from
                ' accessor.prev.result as in every branch.
                Dim obj = accessor.prev.result.Obj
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
                ' param21 is parsed only for calls with twenty-one or more arguments.
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Twenty-one values go to CountA positionally, and accessor.paramK ends up as
                ' CountA's Kth argument for every K shown.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21))
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two arguments enter after twenty-one false tests. Even on this long path,
                ' the previous accessor is still read before any argument.
                Dim obj = accessor.prev.result.Obj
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
                ' param22 finishes this branch's parsing. Slots above it are ignored for a
                ' twenty-two-argument call.
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Worked example: twenty-two arguments that each count as 1 give 22, stored
                ' wrapped, and the method returns that same wrapped value.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22))
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three arguments: twenty-two flag tests fail before this one.
                Dim obj = accessor.prev.result.Obj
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
                ' param23 is the last parse here. If ParseAccessorParam throws for it, CountA is
                ' never called and resolved keeps its earlier value.
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Twenty-three parsed values are passed in a single CountA call. The branch makes
                ' no partial calls and adds no counts together in this code.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23))
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four arguments reach this block after twenty-three false flag tests, and
                ' obj is read afresh for it.
                Dim obj = accessor.prev.result.Obj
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
                ' param24 is parsed only in the branches for twenty-four to thirty arguments.
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Worked example: twenty-four arguments, of which four are empty cells, give 24 −
                ' 4 = 20, which is stored through DoubleType.Result.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24))
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five arguments: twenty-four flag tests fail first. The target read that
                ' opens this block is identical to the other twenty-nine.
                Dim obj = accessor.prev.result.Obj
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
                ' param25 completes twenty-five parse calls, one per slot in ascending order.
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' CountA receives twenty-five values in slot order, and its single returned number
                ' becomes the wrapped accessor.result.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25))
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six arguments enter here after twenty-five false tests. The locals
                ' declared below belong to this block alone.
                Dim obj = accessor.prev.result.Obj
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
                ' param26 is the last slot read on this path. Accessor slots 27 to 30 stay unread
                ' for a twenty-six-argument call.
                Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Worked example: twenty-six arguments, ten of them empty single cells, give 26 −
                ' 10 = 16, which is stored wrapped.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26))
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven arguments: twenty-six flag tests fail before this block reads the
                ' previous accessor's result.
                Dim obj = accessor.prev.result.Obj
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
                ' param27 finishes parsing here. An exception from it discards the twenty-six
                ' values already parsed.
                Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Twenty-seven parsed values are passed positionally to one CountA call, and the
                ' wrapped return replaces accessor.result.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27))
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight arguments reach this block after twenty-seven false flag tests.
                Dim obj = accessor.prev.result.Obj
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
                ' param28 is the final parse for twenty-eight arguments, so only slots 29 and 30
                ' remain unread.
                Dim param28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Worked example: twenty-eight arguments that each count as 1 give 28, which
                ' DoubleType.Result wraps before it is stored.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28))
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine arguments: twenty-eight flag tests fail first, leaving only the
                ' thirty-argument test after this one.
                Dim obj = accessor.prev.result.Obj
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
                ' param29 is the last slot for this branch and the second-highest slot the method
                ' reads.
                Dim param29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Twenty-nine values go to CountA in slot order, so the stored count reflects
                ' exactly accessor.param1 to accessor.param29.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29))
                ' This is the last of the twenty-nine shorter branches to set resolved. Only the
                ' thirty-argument branch below can still do so.
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' Thirty is the largest argument count this chain handles. A call with thirty-one
                ' or more arguments matches no branch and falls through to the return below,
                ' without this method setting resolved.
                Dim obj = accessor.prev.result.Obj
                ' The thirty-argument branch starts parsing at param1 like every other. It is the
                ' longest run of parse calls before CountA, so a failure at param30 discards
                ' twenty-nine parsed values.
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
                ' param29 is parsed just before the final slot. Both parses run before CountA sees
                ' any argument.
                Dim param29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 is the highest accessor slot read anywhere in this method.
                Dim param30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' This has the same shape as every shorter branch. Any change to how the result is
                ' wrapped, stored or marked resolved has to be repeated in all thirty branches, or
                ' calls with different argument counts will behave differently.
                accessor.result = DoubleType.Result(obj.CountA(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29, param30))
                ' After the thirty-argument store, this is the last assignment the method can
                ' make. The return that follows hands back the wrapped count.
                accessor.resolved = True
            End If

            ' When no HasNParams flag is true, as with zero arguments or more than thirty, no
            ' branch runs. This then returns whatever accessor.result already held, and
            ' accessor.resolved keeps its earlier value. In every matched branch it returns the
            ' wrapped count that branch just stored.
            Return accessor.result
        End Function
    End Class

End Class
