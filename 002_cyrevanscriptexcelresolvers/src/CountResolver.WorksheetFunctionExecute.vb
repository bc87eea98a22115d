Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Partial Public Class CountResolver
    Inherits AbstractExcelResolver
    Partial Public Class action_worksheetfunction_count
        Inherits ElementResolverAction

        ''' <summary>
        ''' Exactly one branch runs, chosen by argument count. The checks go from one upward and the
        ''' first true HasNParams wins. With zero arguments or more than thirty, no branch runs.
        ''' Count is not called, resolved keeps its earlier value, and the method returns whatever
        ''' accessor.result already held. To accept a thirty-first argument, add a Has31Params
        ''' branch after this chain that parses param31 and passes it last.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The checks run in the order written and stop at the first true one, so a
            ' three-argument call reaches its branch only after Has1Params and Has2Params have
            ' both been tested and found false. Each HasNParams therefore has to be true for its
            ' own count only; if Has2Params were also true for three arguments, the two-argument
            ' branch would run and param3 would never be parsed or counted. The application object
            ' is read inside each branch rather than before this test, so the no-match path never
            ' touches accessor.prev.
            If accessor.Has1Params Then
                ' The spreadsheet object comes from the previous accessor in the chain. This
                ' action only works after an accessor that resolved to that object. If prev is
                ' Nothing, this line throws before any argument is parsed.
                Dim app = accessor.prev.result.Obj
                ' All parsing is done before Count is called. A parse failure ends the branch with
                ' nothing sent to the spreadsheet.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Count is the COUNT worksheet function. It counts the numeric values among its
                ' arguments, so the numbers 4 and 7 plus a word give 2. The arguments go in script
                ' order, p1 to pN, and each pN must stay paired with paramN.
                Dim result = app.Count(p1)
                ' COUNT yields a whole number, which a double holds exactly. Three counted values
                ' are stored as 3.0.
                accessor.result = DoubleType.Result(result)
                ' resolved is set only after the result is stored. If parsing, Count or
                ' DoubleType.Result throws, the accessor stays unresolved and keeps its earlier
                ' result.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' Two arguments take the same steps as one: read the application, parse param1
                ' then param2, call, store, mark resolved.
                Dim app = accessor.prev.result.Obj
                ' param1 is parsed first and param2 second. They are separate statements, so if
                ' the first ParseAccessorParam call throws, the second is never made.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' p2 holds the parsed form of the script's second argument and is passed to Count
                ' as it is, with no check of its type in this method.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' COUNT does not depend on argument order, but p1 and p2 still go in script order
                ' so each value keeps its place.
                Dim result = app.Count(p1, p2)
                ' DoubleType.Result receives whatever Count returned for these two values: if
                ' Count returns 2, accessor.result becomes DoubleType.Result(2), and that is what
                ' Execute hands back.
                accessor.result = DoubleType.Result(result)
                ' resolved is set only here, after the store. A failure earlier in this branch
                ' leaves the accessor unresolved.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' Three arguments: param1 to param3 are parsed in order, and any parse failure
                ' stops the branch before Count.
                Dim app = accessor.prev.result.Obj
                ' In the three-argument branch param1 is again parsed first, and the first
                ' argument that fails to parse stops every later parse in this branch.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' p3 is the last value parsed here. Once this line finishes all three values
                ' exist, and nothing else runs before Count.
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' If two of the three parsed values are numbers and one is a word, Count returns
                ' 2.
                Dim result = app.Count(p1, p2, p3)
                ' The wrapped count is stored on the accessor as well as returned. The action
                ' reads its own input the same way, as accessor.prev.result, so an accessor's
                ' result field is where a value is left for others to read.
                accessor.result = DoubleType.Result(result)
                ' The flag is written only once Count and DoubleType.Result have both returned.
                ' The no-match path leaves it exactly as it found it.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Four arguments: same steps, param1 to param4. p4 must read param4, or one
                ' argument is sent twice and another dropped.
                Dim app = accessor.prev.result.Obj
                ' The four-argument branch declares its own p1 to p4. VB scopes these locals to
                ' this ElseIf block, so the same names can repeat in every branch without
                ' clashing.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' p4 is parsed from param4 only after p1 to p3 are in hand. The parsed values are
                ' not combined, filtered or reordered before the call.
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Count receives four separate arguments, not an array or list. If it returns 3
                ' for these four values, that 3 is what gets wrapped on the next line.
                Dim result = app.Count(p1, p2, p3, p4)
                accessor.result = DoubleType.Result(result)
                ' Writing resolved after the result keeps the two fields in step: whenever this
                ' branch sets resolved, accessor.result already holds the new count.
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Five arguments: param1 to param5 are parsed in order before the call.
                Dim app = accessor.prev.result.Obj
                ' The application object has just been read from the previous accessor. Parsing
                ' starts only after that read succeeds, so a missing prev fails before any of the
                ' five parses.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' p5 closes the parse list. The number of pN declared here, five, must equal the
                ' number that Has5Params tests for.
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Count is invoked on app with five values, once per Execute in this branch, so
                ' running the action twice calls Count twice.
                Dim result = app.Count(p1, p2, p3, p4, p5)
                accessor.result = DoubleType.Result(result)
                ' As in every branch, the flag is the last write, after the store on
                ' accessor.result.
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six arguments: param1 to param6. Keep the parse list and the Count argument list
                ' the same length.
                Dim app = accessor.prev.result.Obj
                ' Six arguments: the same ParseAccessorParam call is applied to each paramN, so no
                ' position gets special treatment.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' If Count returns 6 for these six values, the next line stores
                ' DoubleType.Result(6).
                Dim result = app.Count(p1, p2, p3, p4, p5, p6)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Seven arguments: param1 to param7. Each pN is used once, in position N of the
                ' call.
                Dim app = accessor.prev.result.Obj
                ' Seven arguments: control gets here only after Has1Params through Has6Params have
                ' all been tested and found false.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Adding or removing a value in this call needs the same change in the parse list
                ' above, or Count gets a different number of values than the script supplied.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7)
                accessor.result = DoubleType.Result(result)
                ' On success, resolved becomes True only after the seven-argument count has
                ' replaced the earlier result.
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Eight arguments: param1 to param8 are parsed, then all eight are passed to Count
                ' together.
                Dim app = accessor.prev.result.Obj
                ' Eight arguments: parsing starts only inside the branch, after the count test has
                ' chosen it.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' One call with eight values. The local result holds Count's return only long
                ' enough for the next line to wrap it.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine arguments: param1 to param9. A failure on any of them leaves the accessor
                ' unresolved.
                Dim app = accessor.prev.result.Obj
                ' Nine arguments: each ParseAccessorParam call is given only its own paramN as
                ' input.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Count receives nine values, and whatever it returns goes straight into
                ' DoubleType.Result with no range or type check here.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Ten arguments: param1 to param10 are parsed in order.
                Dim app = accessor.prev.result.Obj
                ' Ten arguments: ten parses run before Count. The work grows with the count, so a
                ' thirty-argument call makes thirty parse calls and one Count call.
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
                ' If all ten values are numbers, Count returns 10, stored as 10.0.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10)
                ' Whatever accessor.result held before is overwritten here. The new count is not
                ' merged with any earlier one.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven arguments: param1 to param11. This branch must only run when Has11Params
                ' holds, which the check order ensures for any count the earlier checks did not
                ' take.
                Dim app = accessor.prev.result.Obj
                ' Eleven arguments: p1 to p11 are fresh locals on every call, so no parsed value
                ' carries over from an earlier Execute.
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
                ' Eleven values go to Count. If Count returns 8, DoubleType.Result(8) is what the
                ' caller gets back.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve arguments: param1 to param12 are parsed before any call to the
                ' spreadsheet.
                Dim app = accessor.prev.result.Obj
                ' Twelve arguments: the application object read just above is not used during
                ' parsing, only in the Count call below.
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
                ' Twelve values in one call. The list must name p1 to p12 once each, matching the
                ' twelve declarations above it.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen arguments: param1 to param13. Keep p13 bound to param13 so the call
                ' list mirrors the parse list.
                Dim app = accessor.prev.result.Obj
                ' Thirteen arguments: each position is written out by hand with the same call,
                ' with no loop or shared helper between branches.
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
                ' Thirteen values in one call. Nothing between this call and the Return catches an
                ' exception, so any error from Count goes to whoever called Execute.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen arguments: param1 to param14, parsed in order, then passed together.
                Dim app = accessor.prev.result.Obj
                ' Fourteen arguments: each pN is local to this branch and does not outlive the
                ' call. Only the wrapped count is kept, on accessor.result.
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
                ' Count gets fourteen values. If it returns 0 because none of them is counted, 0
                ' is still wrapped and stored and resolved is still set: a zero count is a normal
                ' result, not a failure.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen arguments: param1 to param15. Each branch copies the same read, parse,
                ' call, store and resolve steps, so a change to those steps must be made in all
                ' thirty branches.
                Dim app = accessor.prev.result.Obj
                ' The fifteen parses follow the fixed order param1, param2 up to param15, which is
                ' also the order in which any parse exception would surface.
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
                ' Fifteen values in one call. Count's return value is not compared with fifteen or
                ' checked in any other way before it is wrapped.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen arguments: param1 to param16 are parsed before the call.
                Dim app = accessor.prev.result.Obj
                ' Sixteen arguments: the parse sequence is the fifteen-argument one with param16
                ' appended, which is how each branch differs from the one before it.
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
                ' Sixteen values to Count. If Count returns 12, the next line stores
                ' DoubleType.Result(12), and the method returns what was stored there.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen arguments: param1 to param17. If parsing param17 fails, the sixteen
                ' already parsed are never sent.
                Dim app = accessor.prev.result.Obj
                ' Seventeen arguments: each pN is declared with Dim and no type. It takes its type
                ' from what ParseAccessorParam returns when type inference is on, and is Object
                ' otherwise.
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
                ' Seventeen values in one call. The local result takes whatever type Count
                ' returns, and DoubleType.Result must accept that type.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen arguments: param1 to param18, in order.
                Dim app = accessor.prev.result.Obj
                ' Eighteen arguments: no argument is skipped for being empty or repeated. Two
                ' identical script arguments are each parsed, and both are passed to Count.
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
                ' Eighteen values. If param3 and param9 held the same text, p3 and p9 are separate
                ' parsed values and Count receives both.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen arguments: param1 to param19. Count gets exactly nineteen values, one
                ' per parsed parameter.
                Dim app = accessor.prev.result.Obj
                ' Nineteen arguments: no paramN is checked for Nothing before parsing, so what
                ' ParseAccessorParam does with a Nothing input decides whether this branch goes
                ' on.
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
                ' Count is reached only once all nineteen parses have returned, so a partial list
                ' of values is never sent.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty arguments: param1 to param20 are parsed, then passed in the same order.
                Dim app = accessor.prev.result.Obj
                ' Twenty arguments: apart from reading it from prev, the spreadsheet object is not
                ' touched until all twenty parses are done.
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
                ' With twenty numeric values and nothing else, Count returns 20.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20)
                ' The twenty-argument count is stored the same way as in every other branch, so
                ' accessor.result does not show how many arguments produced it.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one arguments: param1 to param21, in order.
                Dim app = accessor.prev.result.Obj
                ' Twenty-one arguments: p21 is the only value this branch adds over the
                ' twenty-argument one. Every other step is the same.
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
                ' Twenty-one values. Count is the only call this branch makes on app, and it comes
                ' after every script argument has become a parsed value.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two arguments: param1 to param22. The call list must end with p22 and
                ' hold no duplicates.
                Dim app = accessor.prev.result.Obj
                ' Twenty-two arguments: parsing stops at param22, the count this branch was chosen
                ' for.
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
                ' Twenty-two values. If Count returns 21, DoubleType.Result(21) is stored, and
                ' nothing in this code records which value went uncounted.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three arguments: param1 to param23 are parsed before any spreadsheet
                ' call.
                Dim app = accessor.prev.result.Obj
                ' Twenty-three arguments: param1 is always parsed first, so a bad first argument
                ' fails before the other twenty-two are parsed.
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
                ' Twenty-three values in one call. The count is not cached between calls, so the
                ' same arguments go through Count again the next time Execute runs.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four arguments: param1 to param24.
                Dim app = accessor.prev.result.Obj
                ' Twenty-four arguments: the previous accessor must already hold its result when
                ' this runs, because this action reads prev.result and never resolves prev itself.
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
                ' Twenty-four values. Count is called on app exactly as in the smaller branches,
                ' only with a longer list.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five arguments: param1 to param25. A failure in any parse leaves resolved
                ' unchanged.
                Dim app = accessor.prev.result.Obj
                ' Twenty-five arguments: no check sits between the parses and Count, so any value
                ' ParseAccessorParam returns is passed on as it is.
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
                ' Twenty-five values. The count is the only thing this branch produces, and the
                ' parsed values are dropped when the branch ends.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six arguments: param1 to param26, parsed in order.
                Dim app = accessor.prev.result.Obj
                ' Twenty-six arguments: each parse reads a different field, param1 through
                ' param26, and none is read twice.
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
                ' Twenty-six values in one call. If Count returns 26, the stored result is
                ' DoubleType.Result(26).
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven arguments: param1 to param27.
                Dim app = accessor.prev.result.Obj
                ' Twenty-seven arguments: this branch runs only after twenty-six checks have
                ' failed, so the cost of the check chain grows with the argument count, just as
                ' the parsing does.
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
                ' Twenty-seven values. After this branch, Execute leaves through the single Return
                ' at the end of the method.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight arguments: param1 to param28, then all are passed to Count.
                Dim app = accessor.prev.result.Obj
                ' Twenty-eight arguments: param28 is parsed last, so an error in the final
                ' argument shows up only after the other twenty-seven have been parsed.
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
                ' Twenty-eight values go to Count. The stored field and Execute's return value
                ' both receive the same wrapped count.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine arguments: param1 to param29. Only the thirty-argument branch is
                ' wider.
                Dim app = accessor.prev.result.Obj
                ' Twenty-nine arguments: p29 is parsed from param29, so this parse list is exactly
                ' one entry longer than the twenty-eight-argument one.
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
                ' Twenty-nine values in one call. A zero result here is stored and returned like
                ' any other count.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' Has30Params is the last check, so thirty is the most arguments this action
                ' accepts. Any higher count falls through to the shared return with nothing
                ' called.
                Dim app = accessor.prev.result.Obj
                ' Thirty arguments: this is the last branch with parse lines, so param30 is the
                ' highest field this action ever reads.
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
                ' p30 is the last parse in the method. After it, no path reads any further
                ' argument.
                Dim p30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' This is the widest call, and no path passes Count more than thirty arguments.
                ' The script's thirtieth argument is p30, passed last.
                Dim result = app.Count(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30)
                ' The thirty-argument count is wrapped like all the others. If Count returns 30,
                ' accessor.result becomes DoubleType.Result(30).
                accessor.result = DoubleType.Result(result)
                ' This is the method's last write. Control then goes straight to the shared
                ' Return, which hands back the value just stored.
                accessor.resolved = True
            End If
            ' This returns the stored value, not a local result, so every branch and the no-match
            ' case share one exit. If no branch ran, the caller gets the value accessor.result
            ' held before this call, with resolved unchanged.
            Return accessor.result
        End Function

    End Class

End Class
