Imports cyrevan.script.common
Imports uia.office


''' <summary>
''' resolve Or:
''' </summary>
''' <remarks></remarks>
Partial Public Class OrResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_or
        Inherits ElementResolverAction
        ''' <summary>
        ''' Evaluates OR on the object left by the previous element in the chain, using the script
        ''' arguments held on accessor, from one to thirty of them. Each branch reads the target,
        ''' parses exactly its own number of arguments and passes exactly that many values to Or,
        ''' with nothing filling the unused positions. The answer is wrapped through
        ''' BooleanType.Result into accessor.result, and accessor.resolved is then set. The return
        ''' value is always accessor.result, whether or not a branch ran.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                                          , ByVal scope As cyrevan.script.common.Scope _
                                          , ByVal context As cyrevan.script.common.ElementContext _
                                          , ByVal accessor As cyrevan.script.common.ElementAccessor) _
        As Object

            ' The tests run from one argument upward and stop at the first true flag, so exactly
            ' one branch runs. If two HasNParams flags were ever true together, the lower count
            ' would win. For example, a call with 12 arguments fails the eleven earlier tests and
            ' runs the Has12Params branch.
            If accessor.Has1Params Then
                ' accessor.prev and its result must already be set, because neither is checked
                ' here. A missing predecessor fails on this line, before any argument is parsed,
                ' and leaves the accessor unchanged.
                Dim target = accessor.prev.result.Obj
                ' Every argument is parsed in order, param1 upward, before Or is called. If any
                ' parse throws, Or never runs and neither result nor resolved on the accessor
                ' changes.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Or receives the parsed values, not the raw accessor.param fields. Position k
                ' receives paramk, so the order the script gave is kept.
                Dim result = target.Or(param1)
                ' On every path that reaches this line, accessor.result holds a boolean script
                ' value built from the answer, never the raw return of Or.
                accessor.result = BooleanType.Result(result)
                ' resolved is set only after result has been stored. If parsing an argument, Or or
                ' BooleanType.Result throws, resolved stays as it was, so a call is never marked
                ' done while its result is missing.
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                ' A two-argument call reaches this block only after Has1Params reads false. target
                ' comes from the same previous element as in the one-argument branch, and it is
                ' fetched before either argument is parsed, so a missing predecessor fails here
                ' first.
                Dim target = accessor.prev.result.Obj
                ' param1 is parsed first here too, so a failure in accessor.param1 ends the branch
                ' before accessor.param2 is read.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' accessor.param2 is read only after param1 has parsed. No field from
                ' accessor.param3 upward is read in this branch, whatever it holds, so leftover
                ' values there have no effect on a two-argument call.
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Two values are passed, param1 first, and both are parsed before the call.
                Dim result = target.Or(param1, param2)
                ' Whatever Or returns for the two values is wrapped here, and the wrapped value
                ' replaces the result the accessor held on entry.
                accessor.result = BooleanType.Result(result)
                ' With this flag set after the two-value result is stored, the branch ends.
                ' Control passes through End If to the shared Return, which hands back that same
                ' boolean script value.
                accessor.resolved = True

            ElseIf accessor.Has3Params Then
                ' Each ElseIf block declares its own target and param locals. Visual Basic scopes
                ' them to the block, so the same names repeat in every branch without conflict and
                ' no value carries over from one branch to another.
                Dim target = accessor.prev.result.Obj
                ' param1 is parsed first in every branch, so its parse failure stops a call of any
                ' length earliest, before any other argument field is read.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' For three arguments, Has1Params and Has2Params are read first and must both be
                ' false. param1, param2 and param3 are then parsed here in ascending order.
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Three values go in, one per position, in the same order they were parsed. No
                ' field from accessor.param4 upward is read in this branch.
                Dim result = target.Or(param1, param2, param3)
                accessor.result = BooleanType.Result(result)
                ' A three-argument call ends here. Like every branch, this one assigns exactly two
                ' accessor members, result first and then resolved.
                accessor.resolved = True

            ElseIf accessor.Has4Params Then
                ' This is the fourth test in the chain. A four-argument call is checked against
                ' three flags, Has1Params to Has3Params, before this block runs.
                Dim target = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' accessor.param4 is the highest field this branch reads. It is parsed only once
                ' param1 to param3 have parsed without throwing.
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The list order follows the parse order, param1 to param4, so each position of Or
                ' receives the argument the script gave at that position. Swapping two locals here
                ' would silently reorder the arguments.
                Dim result = target.Or(param1, param2, param3, param4)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has5Params Then
                ' A five-argument call whose lower flags are false makes four failed tests, then
                ' runs the five parses and the single call below.
                Dim target = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Exactly five values go to Or here. The count in this list, the Has5Params test
                ' and the five parses above must all agree on five, or Or would see a different
                ' number of values than the flag implies.
                Dim result = target.Or(param1, param2, param3, param4, param5)
                accessor.result = BooleanType.Result(result)
                ' As in the other branches, this is the last write to the accessor. Nothing is
                ' written to it after End If.
                accessor.resolved = True

            ElseIf accessor.Has6Params Then
                ' With six arguments this is the sixth flag tested, reached after five false
                ' reads.
                Dim target = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' If accessor.param6 fails to parse, the five values already parsed are dropped
                ' with the block and Or is not called.
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six values sit on one line, each position filled by the local with the matching
                ' number, param1 through param6.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has7Params Then
                ' This is the seventh branch. target is read again from accessor.prev.result.Obj
                ' because the locals of the earlier blocks are out of scope here.
                Dim target = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' param7 closes the parse list for a seven-argument call, so seven
                ' ParseAccessorParam calls run in total before Or.
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = BooleanType.Result(result)
                ' The seven-argument call is marked done once its boolean script value is in
                ' place.
                accessor.resolved = True

            ElseIf accessor.Has8Params Then
                ' Eight arguments reach this block after seven false flag reads, Has1Params to
                ' Has7Params.
                Dim target = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' accessor.param8 is parsed last. Fields above it are left unread in this branch.
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight values still fit on a single line. If either this list or the eight parses
                ' above changes, the other must change with it.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has9Params Then
                ' This is the ninth branch in the chain. For nine arguments, eight earlier tests
                ' fail first.
                Dim target = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' The nine parses end here. A failure at this ninth one comes after eight
                ' successful parses, and their values are simply discarded when the block is left.
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Nine values go in on one line, positions 1 to 9 holding param1 to param9.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has10Params Then
                ' With ten arguments this is the tenth flag tested, after nine false reads.
                Dim target = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' param10 is the last parse of this branch. No exception raised by any of these
                ' parses is caught in this method, so it reaches the caller of Execute.
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten values, param1 to param10, go in here. This same ten-value prefix is what
                ' every later branch places on its first line before continuing.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has11Params Then
                ' Eleven arguments reach this block after ten earlier flags have read false.
                Dim target = accessor.prev.result.Obj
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
                ' param11 is the last of eleven parses. accessor.param12 and above are not touched
                ' by this branch.
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Here all eleven values sit on one line. From 12 arguments on, the list breaks
                ' after the tenth value, so the count can be checked by lines.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
                ' The boolean script value for the eleven-value answer is stored here, replacing
                ' any result the accessor held.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has12Params Then
                ' Twelve arguments run this block after eleven false flag reads.
                Dim target = accessor.prev.result.Obj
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
                ' The twelve parses end with param12. It is passed only on the continuation line
                ' of the call below, which is easy to miss when comparing parses with the list.
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Ten values on the first line plus two on the continuation give 10 + 2 = 12,
                ' which must match Has12Params and param1 through param12.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12)
                ' This is the same storage step as in the shorter branches, applied to the answer
                ' for twelve values.
                accessor.result = BooleanType.Result(result)
                ' Only after the twelve-value result is stored does the accessor report itself
                ' resolved.
                accessor.resolved = True

            ElseIf accessor.Has13Params Then
                ' Thirteen arguments reach this block after twelve failed tests.
                Dim target = accessor.prev.result.Obj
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
                ' param13 closes the thirteen parses. Nothing above accessor.param13 is read here.
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' The space and underscore at the end of this line continue the statement, and the
                ' next line opens with the comma that separates param10 from param11. Here the
                ' continuation carries three values, so 10 + 3 = 13.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has14Params Then
                ' With fourteen arguments this is the fourteenth flag in the chain, reached after
                ' thirteen false reads.
                Dim target = accessor.prev.result.Obj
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
                ' Fourteen parses run in ascending order, the last being accessor.param14.
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Here 10 + 4 = 14, with param11 to param14 on the continuation line.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has15Params Then
                ' Fifteen arguments land here after fourteen earlier flags read false.
                Dim target = accessor.prev.result.Obj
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
                ' param15 is the last field parsed. A failure on it comes after fourteen values
                ' have already been parsed, and it leaves this method uncaught.
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Here 10 + 5 = 15, with param11 to param15 on the continuation.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has16Params Then
                ' With sixteen arguments this is the sixteenth test, preceded by fifteen false
                ' reads.
                Dim target = accessor.prev.result.Obj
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
                ' param16 ends the sixteen parses for this branch.
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Here 10 + 6 = 16 values. Adding or dropping one on the continuation would break
                ' the match with Has16Params and the sixteen parses.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has17Params Then
                ' Seventeen arguments reach this branch after sixteen false tests.
                Dim target = accessor.prev.result.Obj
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
                ' Seventeen parses run in order, param1 to param17, and all of them finish before
                ' Or is called on target.
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Here 10 + 7 = 17, with the continuation running from param11 to param17.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has18Params Then
                ' With eighteen arguments this is the eighteenth flag tested, after seventeen
                ' false reads.
                Dim target = accessor.prev.result.Obj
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
                ' param18 is the last field read here. Any higher fields are ignored by this
                ' branch.
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Here 10 + 8 = 18 values, passed in the order the script gave them.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has19Params Then
                ' Nineteen arguments reach here once Has1Params through Has18Params have all read
                ' false.
                Dim target = accessor.prev.result.Obj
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
                ' The nineteen parses end at accessor.param19.
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Here 10 + 9 = 19, so the continuation line is one value short of full.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18, param19)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has20Params Then
                ' With twenty arguments, nineteen false reads precede this block.
                Dim target = accessor.prev.result.Obj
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
                ' param20 completes the twenty parses.
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Here 10 + 10 = 20 fills both lines exactly, which makes this the longest
                ' two-line call in the method.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18, param19, param20)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has21Params Then
                ' With twenty-one arguments this is the twenty-first test, after twenty false
                ' reads.
                Dim target = accessor.prev.result.Obj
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
                ' param21 is the last parse, and its value is the first one placed on a third line
                ' of the call.
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' From 21 arguments the list takes three lines: 10 + 10 + 1 = 21, matching
                ' Has21Params.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18, param19, param20 _
                                       , param21)
                ' The answer for twenty-one values is wrapped into the boolean script value kept
                ' on the accessor.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has22Params Then
                ' Twenty-two arguments reach this block after twenty-one earlier flags read false.
                Dim target = accessor.prev.result.Obj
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
                ' The twenty-two parses end here with accessor.param22.
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Here 10 + 10 + 2 = 22, and the second continuation line holds param21 and
                ' param22.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18, param19, param20 _
                                       , param21, param22)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has23Params Then
                ' With twenty-three arguments, twenty-two failed tests come first.
                Dim target = accessor.prev.result.Obj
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
                ' param23 is parsed last, after twenty-two successful parses.
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Here 10 + 10 + 3 = 23 values, with param21 to param23 on the last line.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18, param19, param20 _
                                       , param21, param22, param23)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has24Params Then
                ' Twenty-four arguments land here after twenty-three false flag reads.
                Dim target = accessor.prev.result.Obj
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
                ' This is the twenty-fourth parse, and accessor.param25 and above stay unread.
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Three lines again: 10 + 10 + 4 = 24, matching the twenty-four parses above.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18, param19, param20 _
                                       , param21, param22, param23, param24)
                accessor.result = BooleanType.Result(result)
                ' The twenty-four-argument call is marked resolved only after its result has been
                ' stored.
                accessor.resolved = True

            ElseIf accessor.Has25Params Then
                ' With twenty-five arguments this is the twenty-fifth test in the chain.
                Dim target = accessor.prev.result.Obj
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
                ' param25 closes the twenty-five parses.
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Here 10 + 10 + 5 = 25, with param21 to param25 on the final line.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18, param19, param20 _
                                       , param21, param22, param23, param24, param25)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has26Params Then
                ' Twenty-six arguments reach here after twenty-five false tests.
                Dim target = accessor.prev.result.Obj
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
                ' The twenty-six parses end with accessor.param26.
                Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Here 10 + 10 + 6 = 26 values, passed in the order the script gave them.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18, param19, param20 _
                                       , param21, param22, param23, param24, param25, param26)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has27Params Then
                ' With twenty-seven arguments, twenty-six earlier flags must read false.
                Dim target = accessor.prev.result.Obj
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
                ' param27 is the last field parsed in this branch.
                Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Here 10 + 10 + 7 = 27, and the third line carries param21 to param27.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18, param19, param20 _
                                       , param21, param22, param23, param24, param25, param26, param27)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has28Params Then
                ' Twenty-eight arguments land here after twenty-seven false reads.
                Dim target = accessor.prev.result.Obj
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
                ' This is the twenty-eighth and last parse for this branch.
                Dim param28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Here 10 + 10 + 8 = 28 values are passed to Or.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18, param19, param20 _
                                       , param21, param22, param23, param24, param25, param26, param27, param28)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has29Params Then
                ' With twenty-nine arguments this is the twenty-ninth flag tested, the last before
                ' the largest branch.
                Dim target = accessor.prev.result.Obj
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
                ' param29 completes the twenty-nine parses.
                Dim param29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Here 10 + 10 + 9 = 29, so the third line is one value short of full.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18, param19, param20 _
                                       , param21, param22, param23, param24, param25, param26, param27, param28, param29)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has30Params Then
                ' With thirty arguments, this final test is reached after twenty-nine false reads,
                ' the most any call makes before a branch runs.
                Dim target = accessor.prev.result.Obj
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
                Dim param29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 is the highest field this method reads. The thirty parses here run from
                ' param1 through param30 in order.
                Dim param30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' This is the largest branch, with 10 + 10 + 10 = 30 values from param1 through
                ' param30. A count above 30 passes every test and reaches the return below with
                ' the accessor untouched.
                Dim result = target.Or(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10 _
                                       , param11, param12, param13, param14, param15, param16, param17, param18, param19, param20 _
                                       , param21, param22, param23, param24, param25, param26, param27, param28, param29, param30)
                ' The boolean script value for the thirty-value answer is stored here. This is the
                ' last assignment to accessor.result in the method.
                accessor.result = BooleanType.Result(result)
                ' This is the last write to the accessor before End If, after which the method
                ' returns accessor.result.
                accessor.resolved = True
            End If

            ' When the argument count is zero or above 30, no branch runs. accessor.result then
            ' comes back exactly as it was on entry, and this method does not set
            ' accessor.resolved, so the call is never marked resolved here without a boolean
            ' having been stored.
            Return accessor.result
        End Function
    End Class


End Class
