' Resolves a script "union" step by taking the object produced by the preceding accessor in the
' chain and calling its Union member with between 2 and 30 parsed arguments. Option Strict Off is
' what allows `prev`, typed As Object, to take that call at all: member lookup is deferred to run
' time, so whether Union exists and accepts the given argument count and types is only discovered
' when a script runs. Execute picks one of 29 fixed-arity branches from the accessor's HasNParams
' flags. It parses each raw parameter in order through ScriptUtils.ParseAccessorParam, wraps the
' return value with ExcelRangeType.Result, and writes it back to the accessor together with the
' resolved flag. The accessor is the only state written here, and the value returned is whatever
' accessor.result holds when the If chain ends.
Option Strict Off

Imports cyrevan.script.common

Partial Public Class UnionResolver
    Inherits AbstractExcelCollectionResolver

    Partial Public Class action_application_union
        Inherits ElementResolverAction

        ''' <summary>
        ''' Every branch follows the same four steps. It reads the previous result object, parses
        ''' params 1 to N in ascending order, calls Union with exactly N positional arguments, then
        ''' stores the wrapped result and sets resolved. Because the call is late-bound, a runtime
        ''' object with no Union member accepting N arguments raises an exception at the call, not a
        ''' compile error. No Try block exists here, so any such exception leaves the method with
        ''' result and resolved exactly as they were before the call.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The flags are tested in ascending order from 2 to 30, and only the first true one
            ' runs. If more than one were ever set, the lowest count would win and the
            ' higher-numbered params would never be parsed. When no flag is true, for example with
            ' zero or one param or more than 30, no branch runs. Union is not called, resolved is
            ' not touched, and the method returns whatever accessor.result already held.
            If accessor.Has2Params Then
                ' prev comes from the accessor before this one in the chain. Reading .result.Obj
                ' means that earlier accessor must already carry a result, otherwise the member
                ' access fails before any parameter is parsed. Declaring prev As Object is what
                ' makes the Union call below late-bound.
                Dim prev As Object = accessor.prev.result.Obj
                ' ParseAccessorParam turns the raw script parameter into the value handed to
                ' Union, and its output is passed by position, so param1 becomes Union's first
                ' argument. Parsing happens before the call, so a parse failure ends the branch
                ' with nothing written to the accessor.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Two-param trace: param1 and param2 are parsed in that order, and the call
                ' becomes prev.Union(param1, param2), the smallest arity this method handles.
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ''result in 2 params
                Dim r As Object = prev.Union(param1, param2)
                ' ExcelRangeType.Result wraps the raw late-bound return value before it is stored,
                ' and the next accessor in the chain reads it back through result.Obj, the same
                ' way prev was read at the top of this branch.
                accessor.result = ExcelRangeType.Result(r)
                ' resolved is set only after result has been assigned, so a True flag written here
                ' always goes with a result produced by this call. An exception anywhere above
                ' leaves the flag untouched.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' Reached only when Has2Params is False and Has3Params is True. prev is read again
                ' inside this branch because each ElseIf block declares its own locals under the
                ' same names, and they are not visible across branches.
                Dim prev As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' param3 is parsed last, after param1 and param2, so any side effects of
                ' ParseAccessorParam happen in field order 1, 2, 3 before Union runs.
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ''result in 3 params
                Dim r As Object = prev.Union(param1, param2, param3)
                ' For three params the Union overload is chosen at run time from the argument
                ' count and the runtime types of the three parsed values, not from their declared
                ' types.
                accessor.result = ExcelRangeType.Result(r)
                ' The accessor is marked resolved in the same way in every branch, so callers can
                ' treat resolution identically whatever the parameter count was.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Four params: the 2- and 3-param flags were checked first and found False before
                ' this branch was chosen.
                Dim prev As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' param4 fills the fourth positional slot. Reordering these parse lines would not
                ' change the call, but reordering the names in the Union argument list would
                ' reorder the arguments.
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ''result in 4 params
                Dim r As Object = prev.Union(param1, param2, param3, param4)
                ' The wrap here is identical to the two-param case; the number of arguments passed
                ' to Union is the only thing that differs between branches.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Five params. Union is always invoked on the preceding accessor's result object,
                ' never on one of the parsed parameters.
                Dim prev As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Five ParseAccessorParam calls run here, one for each field from param1 to
                ' param5; no higher-numbered field is read in this branch.
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ''result in 5 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5)
                ' The stored result replaces whatever the accessor held before, so an earlier
                ' value on this accessor is not merged into the five-argument union.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six params: this branch runs only when flags 2 through 5 are all False and
                ' Has6Params is True.
                Dim prev As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' If param4 failed to parse, param5 and param6 would never be parsed and Union
                ' would not be called, because the parses run one after another before the call.
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ''result in 6 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6)
                ' The late-bound call returns Object, and r is handed to ExcelRangeType.Result as
                ' returned, whatever runtime type Union produced.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Seven params. As in every branch, the previous result is fetched before any
                ' parameter is parsed, so a missing previous result fails first.
                Dim prev As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' param7 is the seventh and final argument for this arity. Fields param8 and above
                ' are not read here, even if they hold values.
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ''result in 7 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = ExcelRangeType.Result(r)
                ' This method only ever sets resolved to True, never back to False, so a flag
                ' already True from an earlier run stays True even when a later call falls through
                ' every branch.
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Eight params: flags 2 through 7 were all False.
                Dim prev As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Eight-param trace: parse calls run for fields 1 to 8, giving a Union call with
                ' eight positional arguments in that same order.
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ''result in 8 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8)
                ' The result written here is also the value returned at the end of the method,
                ' because the return statement reads accessor.result and not the local r.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine params. Each branch repeats the same steps with a different count, so a
                ' change to those steps, such as a different wrapper, must be made in all 29
                ' branches to keep every arity behaving the same.
                Dim prev As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Parameters are parsed independently, so if two fields hold the same raw value it
                ' is parsed twice and passed to Union twice. Duplicates are passed through as
                ' given, and how Union treats them is up to that member.
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ''result in 9 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                ' Nine arguments in, one wrapped value out: whatever Union returns for this arity
                ' is stored as the accessor's single result.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Ten params: reached after nine earlier flags, 2 to 10 exclusive, tested False.
                Dim prev As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' param10 is parsed tenth. If ParseAccessorParam returns Nothing for any field,
                ' Nothing is passed in that argument position, and handling it is left to the
                ' runtime Union member.
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ''result in 10 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                ' Ten-argument result, wrapped the same way as every other arity so that later
                ' accessors never need to know how many params produced it.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven params. The previous result is read once per execution, so Union is
                ' called on a single object even though eleven values are combined.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' After this line eleven parsed values exist, numbered to match fields param1 to
                ' param11 one for one.
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ''result in 11 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
                ' The wrapped eleven-argument result is written before resolved below, keeping the
                ' same result-then-flag order as all other branches.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve params: this is the twelfth arity handled, counting from two.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' Twelve parses complete here. An exception in any of them propagates out of
                ' Execute, since nothing in this method catches it.
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ''result in 12 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)
                ' With twelve arguments the runtime needs a Union member that can take twelve
                ' positional values. If the object's Union takes fewer, the call fails here rather
                ' than trimming the list.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen params; prev, like every other local, is declared again here because
                ' the ElseIf blocks do not share locals.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' param13 is the last parse for this arity, so the call below receives exactly
                ' thirteen arguments.
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ''result in 13 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13)
                ' r is whatever the thirteen-argument Union call returned; it is wrapped and
                ' stored as-is.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen params: every lower flag from Has2Params to Has13Params was False for
                ' this branch to run.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' Fourteen parse calls, fields param1 through param14, run in ascending order
                ' before the call.
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ''result in 14 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14)
                accessor.result = ExcelRangeType.Result(r)
                ' resolved is set here, at the end of the fourteen-param branch, only after Union
                ' returned and the result was stored.
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen params. Reaching this branch costs fourteen failed flag checks first,
                ' because the chain is a linear test from the lowest count upward.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' param15 ends the parse sequence. Argument position equals field number
                ' throughout, so param15 is the fifteenth argument Union receives.
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ''result in 15 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15)
                ' A fifteen-argument Union result is stored on the same accessor that supplied the
                ' raw parameters.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen params; the steps are unchanged, and only the count of parsed fields
                ' grows.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' With sixteen fields parsed, a failure at param16 would still discard the fifteen
                ' values already parsed, since nothing is stored until the call succeeds.
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ''result in 16 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16)
                ' The sixteen-argument result replaces any earlier accessor.result value.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen params: the first flag found True among Has2Params to Has17Params
                ' decides the branch, and here it is Has17Params.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' param17 is the final field read for this arity, giving a seventeen-argument
                ' call.
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ''result in 17 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17)
                ' Seventeen arguments in, one stored result out, wrapped by ExcelRangeType.Result
                ' like every branch.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen params. The previous result must exist before this branch can do
                ' anything, exactly as for two params.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' Eighteen parses in field order; param18 becomes Union's eighteenth positional
                ' argument.
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ''result in 18 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18)
                ' Result storage for eighteen arguments matches the lower arities line for line.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen params: reached only after eighteen earlier flag tests were False.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' param19 is parsed last. A maintainer adding a parameter to this branch must also
                ' add it to the Union argument list, or it is parsed but never passed.
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ''result in 19 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19)
                ' The nineteen-argument Union return value is wrapped and stored here.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty params. Like every branch, this one reads only the first twenty param
                ' fields and none beyond.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' Twenty-param trace: ParseAccessorParam runs twenty times, for param1 through
                ' param20, then Union receives those twenty values in that order.
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ''result in 20 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20)
                ' The twenty-argument result is written to the accessor, where the return
                ' statement at the end picks it up.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one params: flags 2 through 20 were False.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' param21 closes the parse list for this arity; no field above it is touched.
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ''result in 21 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21)
                ' Twenty-one arguments produce one wrapped result, stored the same way as the
                ' smaller counts.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two params. prev is again the previous accessor's result object, shared
                ' by no other branch because only one branch runs per call.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' Twenty-two parsed values now line up with Union's first twenty-two argument
                ' positions.
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ''result in 22 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22)
                ' The twenty-two-argument result is stored before the resolved flag is set.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three params: this branch follows twenty-one False flag checks.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' param23 is the last of twenty-three parses, each one independent of the others.
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ''result in 23 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23)
                ' The twenty-three-argument return value is wrapped and written back to the
                ' accessor.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four params. The previous result is read before parsing, so its failure
                ' masks any parse failure that would have come later.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' Twenty-four fields, param1 to param24, are parsed here in order.
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ''result in 24 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24)
                ' The twenty-four-argument result replaces the accessor's prior result.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five params: every lower flag, from two params upward, was False.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' param25 completes twenty-five parses; Union receives them positionally.
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ''result in 25 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25)
                ' The twenty-five-argument Union result is stored wrapped.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six params. The call is still made on the single previous result object,
                ' with all twenty-six values as arguments.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' With twenty-six parsed values, a failure at the last one still prevents the call
                ' and leaves the accessor unchanged.
                Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ''result in 26 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26)
                ' The twenty-six-argument result is stored for the next accessor to read through
                ' result.Obj.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven params: twenty-five earlier flags were tested False first.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' param27 is the final field parsed for this arity.
                Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ''result in 27 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27)
                ' The twenty-seven-argument result is wrapped and written like every other arity.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight params; this branch reads the previous result exactly as the others
                ' do.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' Twenty-eight parses complete, in field order one through twenty-eight.
                Dim param28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ''result in 28 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28)
                ' Storing the twenty-eight-argument result overwrites accessor.result.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine params: only the thirty-param branch comes after this one.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' param29 is the twenty-ninth and last value parsed here.
                Dim param29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ''result in 29 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29)
                ' The twenty-nine-argument Union result is wrapped and stored.
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' Thirty params is the highest count the chain handles; supporting a thirty-first
                ' argument would mean another branch after this one, because no later test exists.
                Dim prev As Object = accessor.prev.result.Obj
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
                ' param30 is the highest field ever read by this method, so a thirtieth value is
                ' the most Union can receive through this action.
                Dim param30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ''result in 30 params
                Dim r As Object = prev.Union(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29, param30)
                ' Thirty arguments produce the final stored result. Beyond this, a larger count
                ' matches no branch and the method falls through to the return unchanged.
                accessor.result = ExcelRangeType.Result(r)
                ' The last place resolved is set; an accessor that skipped every branch leaves
                ' Execute without this method changing its flag.
                accessor.resolved = True
            End If

            ' Returns the accessor's current result rather than the local r, so when no branch
            ' ran, the caller gets whatever value the accessor held before this call.
            Return accessor.result
        End Function

    End Class

End Class
