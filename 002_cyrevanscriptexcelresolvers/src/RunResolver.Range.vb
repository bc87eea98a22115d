Imports System.ComponentModel.Composition
Imports UIAOffice

Imports cyrevan.script.common

Partial Public Class RunResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_range_run : Inherits ElementResolverAction
        ''' <summary>
        ''' Calls Run on the object the previous step produced. The accessor's parameter count
        ''' picks a branch, and each parameter is parsed and passed positionally in one call.
        ''' The wrapped return value is stored on the accessor and also returned. Counts zero
        ''' through thirty each have their own branch, since every call lists its arguments one
        ''' by one. The resolver, scope and context arguments are not read here.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The checks run from zero upward and the first count that holds wins. If none
            ' holds, nothing below runs: Run is not called, result and resolved keep whatever
            ' values they had, and that earlier result is returned.
            If accessor.Has0Params Then
                ' The previous step must have left an object in prev.result. If prev is
                ' Nothing, this line throws a NullReferenceException before Run is reached.
                ' With no parameters, Run receives no arguments at all.
                Dim r = accessor.prev.result.Obj.Run()
                ' The raw return value is wrapped before it is stored, so later steps and the
                ' caller see the form ObjectType.Result gives rather than r itself.
                accessor.result = ObjectType.Result(r)
                ' Resolved is set only after Run has returned and the result has been stored.
                ' If Run or the wrapping throws, the step is not marked resolved and result is
                ' not overwritten.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                ' Each parameter goes through ParseAccessorParam before the call, so Run
                ' receives parsed values rather than the accessor's raw param values.
                ' Parameter slots past the matched count are not read, even if they hold
                ' something.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1))
                ' The same two assignments close every branch, thirty-one in all counting the
                ' no-parameter case. A change to how the result is stored or when the step
                ' counts as resolved has to be repeated in each one.
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' Visual Basic evaluates arguments left to right, so param1 is parsed before
                ' param2. A parse that throws stops the call before Run is invoked and before
                ' any later parameter is parsed.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' The target accessor.prev.result.Obj is evaluated before any argument, so a
                ' missing prev step throws before ParseAccessorParam is called for param1. With
                ' three parameters, parsing stops at param3 and param4 onward are not read.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3))
                ' Only the wrapped form outlives this call: r is a local of Execute, so the raw
                ' value Run returned is no longer reachable once the function returns.
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Four parsed values go into Run's slots one to four. If parsing param3 throws,
                ' param1 and param2 have already been parsed, param4 is never parsed, and Run is
                ' not called.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4))
                ' Nothing in Execute catches exceptions, so a failure inside Run or
                ' ObjectType.Result reaches the caller of Execute as it was thrown.
                accessor.result = ObjectType.Result(r)
                ' Execute only ever sets resolved to True and never back to False, so once a run
                ' has set it, a later run that matches no branch leaves it True.
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Argument positions match parameter numbers one to one. With five parameters,
                ' param1 becomes Run's first argument and param5 its fifth, and param6 onward
                ' are ignored.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5))
                ' Five parse calls run on each Execute. The parsed values live only as call
                ' arguments and are not kept between runs, so running the same step again parses
                ' every parameter again.
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six parameters: param1 through param6 map to Run's argument positions one
                ' through six. This check is reached only after Has0Params through Has5Params have
                ' all been false.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' The parsed forms of param1 through param7 go straight into Run and are stored
                ' nowhere, so after the call only the wrapped return value is left on the
                ' accessor.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Eight parameters. Reordering these ElseIf checks changes behaviour only if more
                ' than one HasN can be true at once. As written, the lowest-numbered true check is
                ' taken and all higher ones are skipped.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine parameters. If ParseAccessorParam throws on param9, the first eight parses
                ' have already run and Run is never called. Execute then ends by throwing, so the
                ' caller gets no return value, and accessor.result still holds whatever it held
                ' before.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Ten ParseAccessorParam calls, one for each of param1 through param10. When
                ' editing any branch, keep its argument list running unbroken from param1 to the
                ' branch's own count, since Run receives the values by position.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10))
                ' As in the other branches, this assignment overwrites any result an earlier
                ' Execute on the same accessor left, so a step run twice keeps only its latest
                ' wrapped value.
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven parameters. Skipping or repeating a param in this list, for example
                ' passing param10 twice, would move every later value one place in Run's argument
                ' order, because nothing matches them by name.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve parsed values are built before the call. If all twelve parse, Run is
                ' invoked exactly once with them, in numeric order.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen parameters. Every branch calls the same target expression and only the
                ' argument list differs, so a change to how the target is reached has to be made
                ' in each branch.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen parameters. The body is the thirteen-parameter call with one more
                ' argument, ParseAccessorParam(accessor.param14), added at the end.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen parameters, traced: Has15Params is the first check to hold, param1
                ' through param15 are parsed in that order, Run is called once, then the result is
                ' wrapped and stored and resolved is set.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen parameters. Any error about how many arguments Run accepts, or of what
                ' type, arises at this call, not at the Has16Params check that chose the branch.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen parameters. If accessor.prev.result is Nothing, the failure comes from
                ' reading Obj on it, before any of the seventeen parameters is parsed.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Each of the eighteen parsed values is passed as its own argument rather than in
                ' one array. That is why each count has its own call written out in full.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen parameters. If the nineteenth parse throws, eighteen parse calls have
                ' already run, and any side effects they had remain. Nothing here undoes them.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18), ScriptUtils.ParseAccessorParam(accessor.param19))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty parameters. The argument list is built afresh on each Execute, so a
                ' change to param1 through param20 between two runs of the same accessor takes
                ' effect on the next run.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18), ScriptUtils.ParseAccessorParam(accessor.param19), ScriptUtils.ParseAccessorParam(accessor.param20))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one parameters. This check is reached only after the twenty-one earlier
                ' checks, Has0Params through Has20Params, have all been false.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18), ScriptUtils.ParseAccessorParam(accessor.param19), ScriptUtils.ParseAccessorParam(accessor.param20), ScriptUtils.ParseAccessorParam(accessor.param21))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two parameters. The only inputs Execute hands to Run are the object from
                ' the previous step and the parsed params. Nothing from scope or context is passed
                ' along.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18), ScriptUtils.ParseAccessorParam(accessor.param19), ScriptUtils.ParseAccessorParam(accessor.param20), ScriptUtils.ParseAccessorParam(accessor.param21), ScriptUtils.ParseAccessorParam(accessor.param22))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three parameters, with param23 as the last argument. Dropping one from
                ' this list would give Run twenty-two values while Has23Params still chooses this
                ' branch.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18), ScriptUtils.ParseAccessorParam(accessor.param19), ScriptUtils.ParseAccessorParam(accessor.param20), ScriptUtils.ParseAccessorParam(accessor.param21), ScriptUtils.ParseAccessorParam(accessor.param22), ScriptUtils.ParseAccessorParam(accessor.param23))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four parameters. Execute does not look at prev.resolved before this call;
                ' it uses whatever object prev.result holds at the moment of the call.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18), ScriptUtils.ParseAccessorParam(accessor.param19), ScriptUtils.ParseAccessorParam(accessor.param20), ScriptUtils.ParseAccessorParam(accessor.param21), ScriptUtils.ParseAccessorParam(accessor.param22), ScriptUtils.ParseAccessorParam(accessor.param23), ScriptUtils.ParseAccessorParam(accessor.param24))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five parameters. Parsing stops at the first throw, so an error from
                ' ParseAccessorParam always comes from the lowest-numbered parameter that fails,
                ' and the parameters after it are never tried.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18), ScriptUtils.ParseAccessorParam(accessor.param19), ScriptUtils.ParseAccessorParam(accessor.param20), ScriptUtils.ParseAccessorParam(accessor.param21), ScriptUtils.ParseAccessorParam(accessor.param22), ScriptUtils.ParseAccessorParam(accessor.param23), ScriptUtils.ParseAccessorParam(accessor.param24), ScriptUtils.ParseAccessorParam(accessor.param25))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six parameters. After this call the accessor is left in the same state as
                ' after any other branch: the wrapped result is stored and resolved is True.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18), ScriptUtils.ParseAccessorParam(accessor.param19), ScriptUtils.ParseAccessorParam(accessor.param20), ScriptUtils.ParseAccessorParam(accessor.param21), ScriptUtils.ParseAccessorParam(accessor.param22), ScriptUtils.ParseAccessorParam(accessor.param23), ScriptUtils.ParseAccessorParam(accessor.param24), ScriptUtils.ParseAccessorParam(accessor.param25), ScriptUtils.ParseAccessorParam(accessor.param26))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven parameters. Which branch runs depends only on the HasN checks; the
                ' values in the param fields play no part in the choice here.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18), ScriptUtils.ParseAccessorParam(accessor.param19), ScriptUtils.ParseAccessorParam(accessor.param20), ScriptUtils.ParseAccessorParam(accessor.param21), ScriptUtils.ParseAccessorParam(accessor.param22), ScriptUtils.ParseAccessorParam(accessor.param23), ScriptUtils.ParseAccessorParam(accessor.param24), ScriptUtils.ParseAccessorParam(accessor.param25), ScriptUtils.ParseAccessorParam(accessor.param26), ScriptUtils.ParseAccessorParam(accessor.param27))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight parameters. As in every branch, nothing is passed by name, so Run's
                ' twenty-eighth positional argument is whatever ParseAccessorParam makes of
                ' param28.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18), ScriptUtils.ParseAccessorParam(accessor.param19), ScriptUtils.ParseAccessorParam(accessor.param20), ScriptUtils.ParseAccessorParam(accessor.param21), ScriptUtils.ParseAccessorParam(accessor.param22), ScriptUtils.ParseAccessorParam(accessor.param23), ScriptUtils.ParseAccessorParam(accessor.param24), ScriptUtils.ParseAccessorParam(accessor.param25), ScriptUtils.ParseAccessorParam(accessor.param26), ScriptUtils.ParseAccessorParam(accessor.param27), ScriptUtils.ParseAccessorParam(accessor.param28))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine parameters, one short of the highest count handled. param30 is not
                ' read here, even though the next branch passes it.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18), ScriptUtils.ParseAccessorParam(accessor.param19), ScriptUtils.ParseAccessorParam(accessor.param20), ScriptUtils.ParseAccessorParam(accessor.param21), ScriptUtils.ParseAccessorParam(accessor.param22), ScriptUtils.ParseAccessorParam(accessor.param23), ScriptUtils.ParseAccessorParam(accessor.param24), ScriptUtils.ParseAccessorParam(accessor.param25), ScriptUtils.ParseAccessorParam(accessor.param26), ScriptUtils.ParseAccessorParam(accessor.param27), ScriptUtils.ParseAccessorParam(accessor.param28), ScriptUtils.ParseAccessorParam(accessor.param29))
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' Thirty is the highest count with a branch. A step whose count matches none
                ' of the branches above falls through without calling Run.
                Dim r = accessor.prev.result.Obj.Run(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4), ScriptUtils.ParseAccessorParam(accessor.param5), ScriptUtils.ParseAccessorParam(accessor.param6), ScriptUtils.ParseAccessorParam(accessor.param7), ScriptUtils.ParseAccessorParam(accessor.param8), ScriptUtils.ParseAccessorParam(accessor.param9), ScriptUtils.ParseAccessorParam(accessor.param10), ScriptUtils.ParseAccessorParam(accessor.param11), ScriptUtils.ParseAccessorParam(accessor.param12), ScriptUtils.ParseAccessorParam(accessor.param13), ScriptUtils.ParseAccessorParam(accessor.param14), ScriptUtils.ParseAccessorParam(accessor.param15), ScriptUtils.ParseAccessorParam(accessor.param16), ScriptUtils.ParseAccessorParam(accessor.param17), ScriptUtils.ParseAccessorParam(accessor.param18), ScriptUtils.ParseAccessorParam(accessor.param19), ScriptUtils.ParseAccessorParam(accessor.param20), ScriptUtils.ParseAccessorParam(accessor.param21), ScriptUtils.ParseAccessorParam(accessor.param22), ScriptUtils.ParseAccessorParam(accessor.param23), ScriptUtils.ParseAccessorParam(accessor.param24), ScriptUtils.ParseAccessorParam(accessor.param25), ScriptUtils.ParseAccessorParam(accessor.param26), ScriptUtils.ParseAccessorParam(accessor.param27), ScriptUtils.ParseAccessorParam(accessor.param28), ScriptUtils.ParseAccessorParam(accessor.param29), ScriptUtils.ParseAccessorParam(accessor.param30))
                ' For thirty parameters the result is wrapped just as for zero. The stored value
                ' carries no record of how many arguments Run received.
                accessor.result = ObjectType.Result(r)
                ' This is the last place Execute sets resolved. When no branch matches, resolved
                ' keeps whatever value it had before the call.
                accessor.resolved = True
            End If
            ' The value returned is read back from accessor.result rather than taken from r.
            ' When no branch matched, the caller receives whatever result the accessor already
            ' held.
            Return accessor.result
        End Function
    End Class

End Class
