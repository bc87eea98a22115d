Imports cyrevan.script.common
Imports System.ComponentModel.Composition

Partial Public Class SkewResolver
    Inherits AbstractExcelResolver


    Partial Public Class action_worksheetfunction_skew
        Inherits ElementResolverAction

        ''' <summary>
        ''' Calls Skew on the object produced by the previous script step, with 1 to 30 parsed
        ''' script parameters, and records the outcome on the accessor. The number of arguments
        ''' is chosen by the HasNParams flags, not by counting non-empty parameters. With 4
        ''' parameters, Has4Params picks the branch that parses param1 to param4 and calls Skew
        ''' with four arguments. The method returns accessor.result whether or not a branch ran.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Because this is Object, every member access on it is late-bound. Giving it a
            ' specific type would turn the Skew calls into compile-time bound calls.
            Dim element0 As Object
            ' element1 and element2 are declared once here and reused by every branch.
            ' element3 and later are declared inside their own branches.
            Dim element1 As Object
            ' element2 keeps its default of Nothing in the one-parameter branch, because only the
            ' branches from two parameters upward assign it. Every branch that passes element2 to
            ' Skew assigns it first, so the call never receives a value left over from elsewhere.
            Dim element2 As Object

            ' The tests run in order from one to thirty, and the first true one wins. If more
            ' than one HasNParams flag were true, the branch with the fewest arguments would
            ' run and the later parameters would be ignored.
            If (accessor.Has1Params) Then
                ' Reading prev.result.Obj throws a NullReferenceException when accessor.prev
                ' or its result is Nothing, before any parameter is parsed. If Obj itself is
                ' Nothing, the failure comes later, at the late-bound Skew call.
                element0 = accessor.prev.result.Obj
                ' Parameters are parsed in order, param1 first. A parse that throws ends the
                ' branch before Skew runs, leaving result and resolved untouched. The parsed
                ' values are passed on as returned, with no conversion in this method.
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' element0 is typed Object, so this call is late-bound and looked up by name
                ' at run time. It compiles only with Option Strict Off, and a target with no
                ' Skew member fails here at run time rather than at compile time.
                Dim result0 = element0.[Skew](element1)
                ' Storing the result comes before setting resolved. If Skew or the wrapping
                ' throws, neither assignment runs, and the step keeps its previous result and
                ' resolved state.
                accessor.result = DoubleType.Result(result0)
                ' resolved becomes True only after a result from this call has been stored, so
                ' a True flag set here always matches the stored value.
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                ' Each branch reads the target from the previous step itself instead of
                ' sharing one read before the If. So when no branch matches, accessor.prev is
                ' never touched, and a Nothing there cannot throw.
                element0 = accessor.prev.result.Obj
                ' element1 is declared at method level, but at most one branch assigns it per
                ' Execute call. The first argument Skew receives is therefore param1's parsed
                ' value from this same call.
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' param2 is parsed only after param1's parse has returned. If param1's parse
                ' throws, param2 is not evaluated at all and Skew is not reached.
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                ' Passes exactly two parsed arguments, param1 then param2. Argument position
                ' always follows parameter number, so swapping the order changes which value
                ' Skew sees first.
                Dim result0 = element0.[Skew](element1, element2)
                ' The raw late-bound value goes to DoubleType.Result. The wrapped value, not
                ' result0, is what the step stores and what Execute returns.
                accessor.result = DoubleType.Result(result0)
                ' No statement in this method sets resolved to False. When a later call on the
                ' same accessor matches no branch, a True left by an earlier successful call stays
                ' in place.
                accessor.resolved = True
            ElseIf (accessor.Has3Params) Then
                ' The receiver is fetched again here rather than handed down from the
                ' two-parameter branch. Only one branch runs per call, so each branch has to read
                ' it for itself.
                element0 = accessor.prev.result.Obj
                ' Example: with Has1Params and Has2Params false and Has3Params true, control
                ' reaches this branch. param1, param2 and param3 are parsed in that order, and no
                ' later parameter field is touched.
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' element2 reuses the method-level variable, while element3 below is local to this
                ' branch. Both act the same for the call, since each is assigned once before Skew
                ' reads it.
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' A Dim inside an If or ElseIf block is scoped to that block. This is why
                ' element3 and the names after it can be declared again in each later branch
                ' without a clash.
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)

                ' Three arguments. A step with three parameters reaches this call with param1
                ' to param3 parsed, and param4 onward are never read.
                Dim result0 = element0.[Skew](element1, element2, element3)
                ' DoubleType.Result receives result0 exactly as the late-bound call returned it,
                ' typed Object. Any conversion or checking of that value happens inside
                ' DoubleType, not in this method.
                accessor.result = DoubleType.Result(result0)
                ' Setting the flag is the last statement of the branch. Control then leaves the If
                ' block, and the method returns the value just stored in accessor.result.
                accessor.resolved = True
            ElseIf (accessor.Has4Params) Then
                ' element0 is Object, so the run-time type of the previous step's Obj decides
                ' which four-argument Skew member, if any, the late binder selects. A different
                ' object on the previous step can therefore lead to a different member being
                ' called.
                element0 = accessor.prev.result.Obj
                ' The parsed values are held as Object, and the late binder converts each one to
                ' the parameter type Skew declares when the call is made. A value that cannot be
                ' converted fails at the Skew call below, not at this parse.
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Example: with Has4Params true and param5 also holding a value, param5 is never
                ' parsed here. Even a param5 whose parse would throw has no effect on a
                ' four-parameter step.
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)

                ' Four arguments, param1 to param4 in order. Any parameter after param4 is not
                ' parsed in this branch.
                Dim result0 = element0.[Skew](element1, element2, element3, element4)
                ' The new wrapped value replaces whatever accessor.result held from any earlier
                ' call. It is not merged with or compared against the old value.
                accessor.result = DoubleType.Result(result0)
                ' Within this branch, result and resolved are written as a pair, result first.
                ' Code that sees resolved True after this call therefore also sees this call's
                ' stored result.
                accessor.resolved = True
            ElseIf (accessor.Has5Params) Then
                ' This step depends on the previous step having left a result object on
                ' accessor.prev. The chain prev.result.Obj is read once per call, and only inside
                ' the chosen branch.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Example: if this second of five parses throws, param1 has been parsed but param3
                ' to param5 have not. Skew does not run, and the accessor keeps the result and
                ' resolved values it had before the call.
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' param5 is the last parameter read for a five-parameter step. Besides param1 to
                ' param5, the branch reads only prev and writes only result and resolved on the
                ' accessor.
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)

                ' Five arguments. Only param1 to param5 are parsed, and Skew receives exactly
                ' five values, none of them padded.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5)
                ' result0 is used only as the argument here and is not kept anywhere else. After
                ' this line, the step's value is reachable only through accessor.result.
                accessor.result = DoubleType.Result(result0)
                ' The same two closing statements end all thirty branches. A change to how results
                ' are stored or flagged must be made in every branch, or steps with different
                ' parameter counts will behave differently.
                accessor.resolved = True
            ElseIf (accessor.Has6Params) Then
                ' Nothing in this branch checks the receiver for Nothing. If Obj is Nothing, all
                ' six parses below still run before the late-bound call fails.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' When local type inference is on, element3 takes the declared return type of
                ' ParseAccessorParam; with inference off, it is Object. In either case it reaches
                ' the late-bound call as it was returned.
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Example: with Has1Params to Has5Params false and Has6Params true, a step reaches
                ' this line after five earlier parses. param6 is the sixth and final value, and
                ' one Skew call follows.
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)

                ' Six arguments, param1 to param6. The late-bound call passes only as many
                ' arguments as this branch parsed.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6)
                ' No branch stores result0 directly. Every value this method writes to
                ' accessor.result passes through DoubleType.Result.
                accessor.result = DoubleType.Result(result0)
                ' A run that enters this branch sets resolved once. The final Return then hands
                ' back the wrapped six-argument result.
                accessor.resolved = True
            ElseIf (accessor.Has7Params) Then
                ' Because element0 is read before element1 to element7, the accessor is accessed
                ' in a fixed order: prev first, then param1 to param7.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Each parse call is passed a single param field and nothing else from the
                ' accessor, such as prev or the HasNParams flags.
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)

                ' Seven arguments. param8 and later are not read, even if set, because
                ' Has7Params selected this branch first.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7)
                ' This store is what any later read of this step's result will see. The value
                ' returned at the end of the method is read back from accessor.result, not taken
                ' from a local variable.
                accessor.result = DoubleType.Result(result0)
                ' Once this branch has run, Has8Params through Has30Params are not tested. ElseIf
                ' evaluates no further conditions after one has matched.
                accessor.resolved = True
            ElseIf (accessor.Has8Params) Then
                ' Reading the receiver before the parses fixes which failure appears first. If
                ' prev is Nothing and a parse would also throw, the receiver read fails and the
                ' parse never runs.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Example: if param4 fails to parse here, element1 to element3 have already been
                ' produced and are dropped as the exception leaves the method. param5 to param8
                ' are never parsed.
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)

                ' Eight arguments, param1 to param8 in order. Changing which flag guards this
                ' branch would change how many parameters reach Skew.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8)
                ' result0 is declared without an As clause, and a late-bound call yields Object,
                ' so result0 is Object here, as in every branch.
                accessor.result = DoubleType.Result(result0)
                ' resolved is one of only two accessor members this method writes, the other being
                ' result. No other state on the accessor is changed by a successful call.
                accessor.resolved = True
            ElseIf (accessor.Has9Params) Then
                ' Every branch reads the target through the same prev.result.Obj chain. A change
                ' to where the target comes from must be repeated in all thirty branches.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Example: with Has9Params false and Has10Params true, this branch is skipped even
                ' if only nine parameters hold values. The ten-parameter branch then parses
                ' param10 as well.
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)

                ' Nine arguments. Each was parsed before the call, so a failing parse of
                ' param9 stops the step before Skew runs.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9)
                ' DoubleType.Result is reached only after every parse and the Skew call have
                ' succeeded. Any throw earlier in the branch skips it entirely.
                accessor.result = DoubleType.Result(result0)
                ' element0 to element9 go out of scope when the branch ends, and none of them is
                ' stored on the accessor. Only the wrapped result outlives the call.
                accessor.resolved = True
            ElseIf (accessor.Has10Params) Then
                ' element0 is reassigned on every call and never compared with an earlier value.
                ' Calling Execute twice re-reads prev, so the second call can target a different
                ' object if the previous step's result changed in between.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The parses are sequential calls with no error handling around them. A throw from
                ' any one of the ten propagates straight out of Execute to the caller.
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)

                ' Ten arguments, param1 to param10. The target is still the object from the
                ' previous step, never a parsed parameter.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10)
                ' The boxed result of a ten-argument Skew is wrapped exactly as a one-argument
                ' result would be. DoubleType.Result receives only result0 and cannot tell how
                ' many arguments produced it.
                accessor.result = DoubleType.Result(result0)
                ' A True here reports only that this call reached the end of a branch. It is the
                ' same flag for every argument count, so it does not record how many parameters
                ' were used.
                accessor.resolved = True
            ElseIf (accessor.Has11Params) Then
                ' element0 is captured before any parse runs. Skew is called on whatever
                ' prev.result.Obj returned at this moment, even if that property would return
                ' something else later.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' element11 is the last parse in this branch. If a Skew member declares further
                ' optional parameters, those are filled in by the late binder and that member, not
                ' by this code.
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)

                ' Eleven arguments. param12 onward are ignored in this branch.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11)
                ' No check sits between the call and this store. A Nothing or any other value
                ' returned by Skew is passed to DoubleType.Result unchanged.
                accessor.result = DoubleType.Result(result0)
                ' The step is marked done only here, at the end of the eleven-parameter branch.
                ' Nothing earlier in the branch records partial progress.
                accessor.resolved = True
            ElseIf (accessor.Has12Params) Then
                ' Example: with Has1Params to Has11Params false and Has12Params true, and prev
                ' holding a result object R, R.Obj becomes the target of a twelve-argument Skew
                ' call.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)

                ' Twelve arguments, param1 to param12 in order. The result is wrapped and
                ' stored the same way as in the shorter branches.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12)
                ' If DoubleType.Result throws on the value it receives, the failure happens after
                ' Skew has already run. Any effects of the Skew call stand, while result and
                ' resolved stay unchanged.
                accessor.result = DoubleType.Result(result0)
                ' Like every other branch, this one ends with resolved set to True. Control then
                ' falls to the shared Return below the If block.
                accessor.resolved = True
            ElseIf (accessor.Has13Params) Then
                ' If the target has Skew members but none that accepts thirteen arguments, the
                ' late binder finds no match and the call below throws. This is why each count
                ' needs a member the target can actually accept.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Parsing seven of thirteen values is the midpoint of this branch. A throw here
                ' leaves param8 to param13 unread and Skew uncalled.
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)

                ' Thirteen arguments. Only Has13Params decides that this count is used.
                ' Nothing here checks how many parameters actually hold values.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13)
                ' The wrapped thirteen-argument result becomes the step's stored result. The same
                ' object is what Execute hands back to its caller.
                accessor.result = DoubleType.Result(result0)
                ' resolved is assigned the literal True. No computed condition decides it, so
                ' reaching this line is the only requirement for it to be set.
                accessor.resolved = True
            ElseIf (accessor.Has14Params) Then
                ' Example: a fourteen-parameter step whose previous step has Nothing as its result
                ' object fails on this line. None of the fourteen parses run and Skew is not
                ' called.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Whatever ParseAccessorParam returns for param8 is kept as is. This branch does
                ' no range or type check of its own on any parsed value.
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)

                ' Fourteen arguments, param1 to param14. Any parameter after param14 is not
                ' parsed.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14)
                ' Storing through accessor.result rather than a local means a caller holding the
                ' accessor can read the step's value without using Execute's return value.
                accessor.result = DoubleType.Result(result0)
                ' Return follows this line directly, with no further work after the branch.
                ' Nothing between here and the end of the method can undo the True just set.
                accessor.resolved = True
            ElseIf (accessor.Has15Params) Then
                ' If the target's Skew member takes a ParamArray, the late binder can match that
                ' one member from this fifteen-argument branch and from every other branch.
                ' Otherwise, each count needs its own matching member.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' param9 is parsed in the same way as the first eight. Every parameter in every
                ' branch goes through ScriptUtils.ParseAccessorParam; none is read raw.
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)

                ' Fifteen arguments. Parsing runs from param1 to param15 before the call, in
                ' that order.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15)
                ' Example: a fifteen-argument Skew that returns a number gives a result0 holding
                ' that number boxed as Object, which is then wrapped and stored here.
                accessor.result = DoubleType.Result(result0)
                ' Setting resolved ends the fifteen-parameter path. The same two statements, in
                ' the same order, close all thirty branches.
                accessor.resolved = True
            ElseIf (accessor.Has16Params) Then
                ' The target is read once per call in this branch and then used for a single Skew
                ' call. It is not passed to the parse calls, so they cannot see the target through
                ' their arguments.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' element8 is parsed only if element1 to element7 were parsed without throwing.
                ' The order of these lines is the order in which failures can surface.
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)

                ' Sixteen arguments, passed by position. param17 and later are never read
                ' here.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16)
                ' The sixteen-argument result replaces the step's old result in a single
                ' assignment. The method never clears result first, so no intermediate empty value
                ' appears.
                accessor.result = DoubleType.Result(result0)
                ' After this flag is set, the sixteen locals from element3 up are discarded along
                ' with the branch, and only accessor state remains.
                accessor.resolved = True
            ElseIf (accessor.Has17Params) Then
                ' Example: with flags Has1Params to Has16Params false and Has17Params true, the
                ' seventeen parses start only after this receiver read has succeeded.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' param9 of seventeen: because the parse results are typed Object, swapping two of
                ' these lines would change only the parse order, not the argument order. The call
                ' below fixes positions by variable name.
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)

                ' Seventeen arguments, param1 to param17. A throw from Skew leaves the step's
                ' previous result and resolved state unchanged.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17)
                ' Whether Skew accepts seventeen arguments is decided only at run time. If it
                ' succeeds, this line stores the wrapped value exactly as the shorter branches do.
                accessor.result = DoubleType.Result(result0)
                ' The flag is set on the accessor passed in, so the caller sees the change on that
                ' same object after Execute returns.
                accessor.resolved = True
            ElseIf (accessor.Has18Params) Then
                ' Eighteen-parameter branch: the receiver read here is the only use of
                ' accessor.prev in this branch.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' element9 is parsed ninth of eighteen. A failure at this point means nine parses
                ' are still outstanding and are never run.
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)

                ' Eighteen arguments. The late-bound call passes exactly eighteen values, in
                ' parameter order.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18)
                ' The value stored here for eighteen arguments is produced only by
                ' DoubleType.Result. result0 is never stored anywhere unwrapped.
                accessor.result = DoubleType.Result(result0)
                ' Marking the step resolved is unconditional once the store above has returned.
                ' Its outcome does not depend on what Skew produced.
                accessor.resolved = True
            ElseIf (accessor.Has19Params) Then
                ' Example: Has19Params true with every lower flag false, and a valid previous
                ' result, leads to nineteen parses and a single call on that result's Obj.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Each of the nineteen parse calls is independent, so the same text in two
                ' parameters is parsed twice. No parsed value is cached or shared between
                ' positions.
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim element19 = ScriptUtils.ParseAccessorParam(accessor.param19)

                ' Nineteen arguments, param1 to param19. param20 onward are not parsed in this
                ' branch.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18, element19)
                ' The nineteen-argument result is wrapped here. Because the code is identical
                ' across branches, a maintainer can check one branch's store and apply the same
                ' reasoning to all of them.
                accessor.result = DoubleType.Result(result0)
                ' This is the last write the nineteen-parameter branch makes. Execute then returns
                ' accessor.result, which now holds the value just stored.
                accessor.resolved = True
            ElseIf (accessor.Has20Params) Then
                ' The twenty-parameter branch reads its target the same way as the one-parameter
                ' branch. Argument count never changes where the target comes from.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' element10 is the midpoint of twenty parses. A throw here leaves element11 to
                ' element20 unassigned, and those locals go out of scope unused.
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim element19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim element20 = ScriptUtils.ParseAccessorParam(accessor.param20)

                ' Twenty arguments. Only the first twenty parameters reach Skew when
                ' Has20Params is true.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18, element19, element20)
                ' Twenty arguments in, one wrapped value out. The stored result does not record
                ' the parsed arguments, so they cannot be recovered from the accessor afterwards.
                accessor.result = DoubleType.Result(result0)
                ' resolved is set only after twenty parses, one call and one wrap have all
                ' succeeded in this branch.
                accessor.resolved = True
            ElseIf (accessor.Has21Params) Then
                ' Example: if the previous step's Obj has no Skew member at all, this branch still
                ' parses all twenty-one parameters before the late-bound call fails.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' param11 is parsed here. A step that sets twenty-one parameters but whose
                ' Has21Params is false never runs these parses unless another branch also reads
                ' param11.
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim element19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim element20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim element21 = ScriptUtils.ParseAccessorParam(accessor.param21)

                ' Twenty-one arguments, param1 to param21, each parsed before the call.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18, element19, element20, element21)
                ' Stores the twenty-one-argument result. Because Execute returns accessor.result,
                ' a caller that ignores the return value still sees the same object on the
                ' accessor.
                accessor.result = DoubleType.Result(result0)
                ' The branch ends with the same flag write as all others, so callers cannot tell
                ' from resolved alone that twenty-one arguments were used.
                accessor.resolved = True
            ElseIf (accessor.Has22Params) Then
                ' The twenty-two-parameter path begins with the receiver read. A
                ' NullReferenceException here comes before any of the twenty-two parses.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' element11 of twenty-two: the parse calls and the Skew call all run on the
                ' caller's thread, in sequence, with no deferred evaluation.
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim element19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim element20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim element21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim element22 = ScriptUtils.ParseAccessorParam(accessor.param22)

                ' Twenty-two arguments. Anything after param22 is ignored, even when later
                ' flags or parameters are set.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18, element19, element20, element21, element22)
                ' The wrapped result replaces the old one. If a previous call stored a value from
                ' a different argument count, that value is gone after this line.
                accessor.result = DoubleType.Result(result0)
                ' resolved set True closes the twenty-two-parameter branch, and the remaining flag
                ' tests are not evaluated.
                accessor.resolved = True
            ElseIf (accessor.Has23Params) Then
                ' Example: Has23Params true with Has1Params to Has22Params false; prev.result.Obj
                ' gives the target, and parsing proceeds from param1 to param23.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' element12 of twenty-three: like every parse past element2, its variable is
                ' declared inside this branch and cannot be seen from any other branch.
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim element19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim element20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim element21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim element22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim element23 = ScriptUtils.ParseAccessorParam(accessor.param23)

                ' Twenty-three arguments, param1 to param23 in order. The call is still
                ' resolved by name at run time.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18, element19, element20, element21, element22, element23)
                ' A Skew that returns without throwing always leads here. DoubleType.Result then
                ' decides how that value is represented on the step.
                accessor.result = DoubleType.Result(result0)
                ' The twenty-three-parameter branch marks the step resolved in the same way as
                ' every shorter branch.
                accessor.resolved = True
            ElseIf (accessor.Has24Params) Then
                ' Twenty-four-parameter branch: its receiver read and its guard flag are the only
                ' things that separate it from the neighbouring branches besides the argument
                ' count.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' element12 of twenty-four: a throw from this parse is not caught, so twelve
                ' parses remain unrun and the exception reaches Execute's caller.
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim element19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim element20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim element21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim element22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim element23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim element24 = ScriptUtils.ParseAccessorParam(accessor.param24)

                ' Twenty-four arguments. param25 and later are not read here.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18, element19, element20, element21, element22, element23, element24)
                ' The twenty-four-argument result is stored here. The only difference from the
                ' twenty-three-argument store is which call produced result0.
                accessor.result = DoubleType.Result(result0)
                ' resolved is set here for twenty-four arguments, then the method returns the
                ' stored result.
                accessor.resolved = True
            ElseIf (accessor.Has25Params) Then
                ' Example: with a previous step whose result object is R, a twenty-five-parameter
                ' step calls R.Obj.Skew with param1 to param25 parsed. R itself is read but not
                ' changed by this method.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' element13 of twenty-five is parsed with the same helper as every other position.
                ' No position gets special treatment.
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim element19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim element20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim element21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim element22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim element23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim element24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim element25 = ScriptUtils.ParseAccessorParam(accessor.param25)

                ' Twenty-five arguments, param1 to param25. The wrapped result is stored
                ' before resolved is set, as in every branch.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18, element19, element20, element21, element22, element23, element24, element25)
                ' Every branch ends in the same store, so what a caller finds in accessor.result
                ' after a successful call is always a DoubleType.Result value.
                accessor.result = DoubleType.Result(result0)
                ' Sets the flag after the twenty-five-argument store. A second successful call
                ' writes True again, with no effect beyond the new result.
                accessor.resolved = True
            ElseIf (accessor.Has26Params) Then
                ' Twenty-six-parameter branch: if prev is shared with other steps, reading it here
                ' does not modify it. This method only reads from prev.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' element14 of twenty-six: a parse failure from here onward still means Skew is
                ' never called with a partial argument list. The branch either passes all
                ' twenty-six values or none.
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim element19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim element20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim element21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim element22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim element23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim element24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim element25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim element26 = ScriptUtils.ParseAccessorParam(accessor.param26)

                ' Twenty-six arguments. Parsing order is param1 first and param26 last.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18, element19, element20, element21, element22, element23, element24, element25, element26)
                ' The wrapped twenty-six-argument result replaces any earlier value. As in other
                ' branches, no exception handling surrounds this assignment.
                accessor.result = DoubleType.Result(result0)
                ' This is the last statement of the twenty-six-parameter branch before control
                ' reaches Return.
                accessor.resolved = True
            ElseIf (accessor.Has27Params) Then
                ' Example: Has27Params true and all lower flags false make this the chosen branch,
                ' with twenty-seven parses following this read.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' element14 of twenty-seven parses: element1 and element2 were written to
                ' method-level variables, but they are read only by this branch's Skew call.
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim element19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim element20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim element21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim element22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim element23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim element24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim element25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim element26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim element27 = ScriptUtils.ParseAccessorParam(accessor.param27)

                ' Twenty-seven arguments, param1 to param27. Parameters after param27 do not
                ' reach Skew.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18, element19, element20, element21, element22, element23, element24, element25, element26, element27)
                ' The twenty-seven-argument result is wrapped and stored the same way as the
                ' smaller counts. The argument count does not change how the value is stored.
                accessor.result = DoubleType.Result(result0)
                ' resolved becomes True after the twenty-seven-argument store, just as in every
                ' other branch.
                accessor.resolved = True
            ElseIf (accessor.Has28Params) Then
                ' Twenty-eight-parameter branch: as in all branches, a Nothing anywhere in the
                ' prev.result chain throws here, before the parses below.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' element14 of twenty-eight: from here, fourteen more parses must succeed before
                ' Skew is reached.
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim element19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim element20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim element21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim element22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim element23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim element24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim element25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim element26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim element27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim element28 = ScriptUtils.ParseAccessorParam(accessor.param28)

                ' Twenty-eight arguments. Only param1 to param28 are parsed.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18, element19, element20, element21, element22, element23, element24, element25, element26, element27, element28)
                ' Stores the twenty-eight-argument result. If Skew threw instead, this line is
                ' skipped and accessor.result keeps its earlier value.
                accessor.result = DoubleType.Result(result0)
                ' The flag is set once the twenty-eight-argument result has been stored.
                accessor.resolved = True
            ElseIf (accessor.Has29Params) Then
                ' Example: a step with Has29Params true reads its target here and then parses
                ' twenty-nine parameters. param30 is left unread even if it holds a value.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' element15 of twenty-nine: the element variables after element2 are used only in
                ' this branch's single Skew call.
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim element19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim element20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim element21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim element22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim element23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim element24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim element25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim element26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim element27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim element28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim element29 = ScriptUtils.ParseAccessorParam(accessor.param29)

                ' Twenty-nine arguments, param1 to param29. The thirtieth parameter is read
                ' only by the branch below.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18, element19, element20, element21, element22, element23, element24, element25, element26, element27, element28, element29)
                ' The twenty-nine-argument result is stored through the same wrapper as every
                ' other count.
                accessor.result = DoubleType.Result(result0)
                ' Closes the twenty-nine-parameter path. The only branch left untested after this
                ' one is Has30Params.
                accessor.resolved = True
            ElseIf (accessor.Has30Params) Then
                ' The thirty-parameter branch is the final ElseIf. It is reached only when
                ' Has1Params to Has29Params are all false and Has30Params is true.
                element0 = accessor.prev.result.Obj
                element1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                element2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim element3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim element4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim element5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim element6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim element7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim element8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim element9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim element10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim element11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim element12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim element13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim element14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' element15 of thirty: this branch reads every param field from param1 to param30,
                ' the most any branch reads.
                Dim element15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim element16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim element17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim element18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim element19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim element20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim element21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim element22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim element23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim element24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim element25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim element26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim element27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim element28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim element29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                Dim element30 = ScriptUtils.ParseAccessorParam(accessor.param30)

                ' Thirty arguments is the largest count handled. A step needing more has no
                ' matching branch, so it leaves accessor.result as it was and does not set
                ' resolved.
                Dim result0 = element0.[Skew](element1, element2, element3, element4, element5, element6, element7, element8, element9, element10, element11, element12, element13, element14, element15, element16, element17, element18, element19, element20, element21, element22, element23, element24, element25, element26, element27, element28, element29, element30)
                ' The thirty-argument result is stored. This is the only branch that passes
                ' param30 to Skew.
                accessor.result = DoubleType.Result(result0)
                ' This is the last branch. After it, End If is reached, and the Return below hands
                ' back the result just stored.
                accessor.resolved = True
            End If

            ' When none of Has1Params through Has30Params is true, no branch runs. Skew is not
            ' called, resolved is not set here, and the value returned is whatever
            ' accessor.result already held before this call, not a new skew result.
            Return accessor.result
        End Function
    End Class


End Class
