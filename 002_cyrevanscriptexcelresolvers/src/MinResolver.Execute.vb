Imports cyrevan.script.common

Partial Public Class MinResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_min
        Inherits ElementResolverAction

        ''' <summary>
        ''' This method runs the minimum worksheet function of the spreadsheet application taken
        ''' from the previous step. It parses the script arguments this step carries and passes
        ''' them to that function, from one up to thirty of them. The converted result is stored
        ''' on the accessor and the step is marked resolved. At most one branch runs per call.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' app holds the object taken from the previous step's result. Whichever branch runs
            ' assigns it afresh, so nothing from an earlier call of Execute carries into a later
            ' one. It is only ever used as the target of Min in that same branch. When no branch
            ' matches, it is never assigned or used at all.
            Dim app As Object
            ' These locals are shared by every branch. Only one branch runs per call, and each
            ' branch assigns every slot it passes before using it. An unassigned slot
            ' therefore never reaches Min.
            Dim param1, param2, param3, param4, param5 As Object
            ' Slots 6 to 30 work the same way as slots 1 to 5. They are Object locals with no
            ' initializer, so each starts as Nothing, and a branch for N arguments fills only
            ' slots 1 to N. The higher slots stay Nothing but are never passed, because each call
            ' names exactly its own slots.
            Dim param6, param7, param8, param9, param10 As Object
            ' The slot number always matches the accessor field it is filled from, so paramK comes
            ' from accessor.paramK in every branch. A swapped index would still compile and would
            ' still produce a minimum, only of the wrong values. When editing a branch, check both
            ' sides of each assignment.
            Dim param11, param12, param13, param14, param15 As Object
            Dim param16, param17, param18, param19, param20 As Object
            ' How these declarations are grouped across lines has no effect on behaviour. Only the
            ' thirty names matter, and each is used under the same name in every branch that needs
            ' it.
            Dim param21, param22, param23 As Object
            Dim param24, param25, param26, param27, param28 As Object
            ' A thirty-first argument would need a new slot declared here as well as its own
            ' branch. Nothing in the method loops over the slots or builds the argument list from
            ' a count.
            Dim param29, param30 As Object

            ' This holds the untyped return of the late-bound Min call until it is converted.
            Dim result As Object

            ' The count checks run in order from 1 up to 30, and the first one that is true
            ' returns at once. If more than one HasNParams flag were ever true together, the
            ' lowest count would win and the extra arguments would be silently dropped. Keep
            ' this ascending order, or make the flags exclusive, before reordering the
            ' branches.
            If accessor.Has1Params Then
                ' The previous step's result must already hold the spreadsheet application
                ' object, because every branch calls Min on it. The object is read before any
                ' argument is parsed. If the previous step has no result, the failure happens
                ' here, before any parsing and before the accessor is changed.
                app = accessor.prev.result.Obj
                ' Arguments are parsed before Min is called, so a parse failure throws before
                ' any spreadsheet work is done. Each argument is parsed on its own, so one bad
                ' argument stops the whole step.
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' This is a late-bound call, since app is declared As Object. Min is looked up
                ' on the live application object at run time, so a wrong or closed object
                ' fails only here and never at compile time. The file must compile with Option
                ' Strict Off for this to build. For example, if the one parsed value is a
                ' range holding 4, -2 and 7, the worksheet function returns -2.
                result = app.Min(param1)

                ' The raw value from Min is never stored directly. It always goes through
                ' DoubleType.Result first, and the wrapped value is what both the accessor and
                ' the caller see.
                accessor.result = DoubleType.Result(result)
                ' The resolved flag is set only after the converted value has been stored. A
                ' step marked resolved therefore always carries a result from this call. If
                ' parsing, Min or the conversion throws, the exception leaves Execute with
                ' accessor.result and accessor.resolved exactly as they were before the call.
                accessor.resolved = True
                ' The stored value is returned, not the raw result, so the caller and the
                ' accessor always agree on the value.
                Return accessor.result
            End If

            ' Each argument count has its own branch because a late-bound call fixes how many
            ' arguments it passes where it is written. Min therefore receives exactly as many
            ' arguments as the script gave, with no filler values for the unused slots.
            ' Removing a branch makes that count fall through to the final return unresolved.
            If accessor.Has2Params Then
                ' Getting here means Has1Params was false, because that branch always returns. The
                ' application object is read again rather than reused from another branch, since
                ' each branch stands alone and at most one runs per call.
                app = accessor.prev.result.Obj
                ' param1 is parsed before param2. When both are malformed, the exception comes
                ' from param1 and param2 is never parsed. The same left-to-right order holds in
                ' every branch below.
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' For example, script arguments that parse to 5 and -3 reach Min as two separate
                ' values, and Min returns -3. Given in the order -3 and 5, the result is the same.
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Arguments are passed in script order, param1 first. For a minimum the order
                ' does not change the value returned, but keeping the order makes each branch
                ' a straight extension of the one before it.
                result = app.Min(param1, param2)

                ' Every branch stores through the same DoubleType.Result call, so what the caller
                ' gets back is handled the same way for every argument count. Only the number of
                ' values Min compares changes.
                accessor.result = DoubleType.Result(result)
                ' Execute only ever sets this flag to True and never to False. A step that an
                ' earlier call marked resolved therefore stays marked, even if a later call
                ' matches no branch and falls through to the final return.
                accessor.resolved = True
                ' This early return is what stops the later HasNParams checks from being evaluated
                ' once a branch has produced a value.
                Return accessor.result
            End If

            ' The branches from here on repeat the same steps with one more argument each
            ' time. A change to how the application is read, how arguments are parsed, or how
            ' the result is stored has to be made in every branch. Otherwise different
            ' argument counts will behave differently.
            If accessor.Has3Params Then
                ' Reached only when Has1Params and Has2Params were both false.
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' The third field is parsed last. If it fails, param1 and param2 have already been
                ' parsed but are never used, because Min is not called and this method stores
                ' nothing on the accessor.
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Example with a repeated minimum: the values 8, 8 and 11 give 8. Duplicates do
                ' not change the result.
                result = app.Min(param1, param2, param3)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Reached only when the flags for one, two and three arguments were all false. From
            ' here on, each branch adds exactly one parse line and one argument to the call.
            If accessor.Has4Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Example: 10, 2.5, 8 and 3 give 2.5. A fractional value can be the minimum,
                ' because Min compares the values numerically.
                result = app.Min(param1, param2, param3, param4)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                ' As in every branch, the value returned is the one just stored on
                ' accessor.result, not the local result.
                Return accessor.result
            End If

            ' With five arguments the branch still reads the application object first. A missing
            ' previous result therefore fails before any of the five fields is parsed.
            If accessor.Has5Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' param5 is the last field this branch reads. accessor.param6 and higher are not
                ' read here, whatever they hold.
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Example with all values negative: -4, -9, -1, -9 and -2 give -9, the value
                ' furthest below zero. The repeated -9 does not change the outcome.
                result = app.Min(param1, param2, param3, param4, param5)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Reached only when every flag from Has1Params to Has5Params was false.
            If accessor.Has6Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Example with zero among positives: 6, 0, 3, 12, 1 and 9 give 0. Zero is an
                ' ordinary value here and wins because it is the smallest.
                result = app.Min(param1, param2, param3, param4, param5, param6)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                ' Returning here skips the twenty-four remaining checks, for seven to thirty
                ' arguments.
                Return accessor.result
            End If

            ' The seven-argument branch follows the same pattern. The count in the flag name, the
            ' number of parse lines and the number of values passed to Min must all be seven.
            If accessor.Has7Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Example where the smallest value is last: 14, 22, 9, 31, 17, 12 and 2 give 2.
                ' Min weighs every argument passed, not just the first few.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Reached only when none of the flags for one to seven arguments was true.
            If accessor.Has8Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Example with mixed signs: 3, -7, 0, 5, -2, 8, 1 and 4 give -7.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8)

                accessor.result = DoubleType.Result(result)
                ' The resolved flag and the stored value always come from the same branch, here
                ' the eight-argument one, because no other branch can run in the same call.
                accessor.resolved = True
                Return accessor.result
            End If

            ' app is a local, so this branch reads accessor.prev.result.Obj again. Each call
            ' therefore sees whatever the previous step currently holds as its result.
            If accessor.Has9Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Example where the first value is smallest: 1, 4, 9, 16, 25, 36, 49, 64 and 81
                ' give 1.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Ten arguments. Reached only when all flags for one to nine arguments were false.
            If accessor.Has10Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' param10 is the first two-digit slot. It is filled from accessor.param10, and the
                ' same number-for-number pairing continues up to param30.
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Example: the ten values 100, 90, 80, 70, 60, 50, 40, 30, 20 and 10 give 10, the
                ' last one passed.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Eleven arguments. This check runs only after ten earlier checks have all been false.
            If accessor.Has11Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Example: 0.5, 0.25, 0.125 and eight values of 1 give 0.125.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                ' From here the method is left with the eleven-argument result. The twelve- to
                ' thirty-argument checks are not evaluated.
                Return accessor.result
            End If

            ' Twelve arguments, reached only when the flags for one to eleven arguments were all
            ' false.
            If accessor.Has12Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Example: the twelve values -1, -2 and so on down to -12 give -12.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Thirteen arguments. Like every branch, it reads the application object before any
            ' field, so the order of failure is the same as in the smaller branches.
            If accessor.Has13Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Example: thirteen copies of 7 give 7. When every value is the same, that value
                ' is the minimum.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Fourteen arguments, reached only after thirteen checks that were all false.
            If accessor.Has14Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Because the call is late-bound, a slip in this list would still compile. For
                ' example, with param13 written twice and param14 left out, Min would return a
                ' minimum that ignores the fourteenth value. Count the names against the flag when
                ' editing.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Fifteen arguments. The branch body is the fourteen-argument body plus param15.
            If accessor.Has15Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Example: the fifteen even numbers 2, 4, 6 and so on up to 30 give 2.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Sixteen arguments, reached only when the flags for one to fifteen arguments were all
            ' false.
            If accessor.Has16Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Example: sixteen values, fifteen of them positive and one equal to -0.01, give
                ' -0.01. A single small negative is enough to decide the result.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                ' After this return the seventeen- to thirty-argument checks are not evaluated for
                ' this call.
                Return accessor.result
            End If

            ' Seventeen arguments. If accessor.param17 fails to parse, param1 to param16 have
            ' already been parsed and are discarded, and Min is not called.
            If accessor.Has17Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Example: seventeen values in which 3 appears once and every other value is
                ' larger give 3, wherever that 3 sits in the list.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Eighteen arguments, reached only after seventeen checks that were all false.
            If accessor.Has18Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' param18 is the last field read by this branch. accessor.param19 and higher are
                ' not read here.
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Example: eighteen values made of nine 5s and nine 6s, in any order, give 5.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Nineteen arguments. If a field in the middle fails to parse, for example
            ' accessor.param10, the fields after it are never parsed, because the parse lines run
            ' top to bottom.
            If accessor.Has19Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Example: nineteen values made of eighteen zeros and one -1 give -1.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Twenty arguments, reached only when the flags for one to nineteen arguments were all
            ' false.
            If accessor.Has20Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Example: the numbers 1 to 20, in any order, give 1. Because the minimum does not
                ' depend on order, shuffling the script's arguments never changes this result.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                ' This return ends the call with the twenty-argument result. The ten checks after
                ' it are skipped.
                Return accessor.result
            End If

            ' Twenty-one arguments. The application object is read first here too, so its failure
            ' takes precedence over any parse failure.
            If accessor.Has21Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Example: twenty values of 50 and a final value of 49 give 49. The last argument
                ' is compared just like the first.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Twenty-two arguments, reached only after twenty-one checks that were all false.
            If accessor.Has22Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Example: twenty-two values from -11 to 10 give -11, the first one passed.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Twenty-three arguments. The slots for this count are declared on their own line
            ' above. That layout does not affect how they are filled here.
            If accessor.Has23Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Example: twenty-three values where 0.001 is the only one below 1 give 0.001.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Twenty-four arguments, reached only when the flags for one to twenty-three arguments
            ' were all false.
            If accessor.Has24Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Example: twenty-four values alternating between 2 and -2 give -2. How often the
                ' minimum repeats does not matter.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Twenty-five arguments. As in the other branches, the parsed values are not checked
            ' here before Min is called, so what Min receives is whatever ParseAccessorParam
            ' returned.
            If accessor.Has25Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Example: the twenty-five values 25, 24 and so on down to 1 give 1, the last one
                ' passed.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Twenty-six arguments, reached only after twenty-five checks that were all false.
            If accessor.Has26Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Example: twenty-six values where -100 appears once among values between 0 and 10
                ' give -100.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Twenty-seven arguments. The thirty slots declared above are enough for this branch
            ' and the three after it. Only param28 to param30 remain unused here.
            If accessor.Has27Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Example: twenty-seven values of 1.5 give 1.5. Identical inputs return that input
                ' unchanged.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Twenty-eight arguments, reached only when the flags for one to twenty-seven
            ' arguments were all false.
            If accessor.Has28Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                param28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Example: twenty-eight values where both 4 and -4 appear, and everything else
                ' lies between them, give -4.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                ' Returning here leaves only the twenty-nine- and thirty-argument checks
                ' unevaluated.
                Return accessor.result
            End If

            ' Twenty-nine arguments, reached only after twenty-eight checks that were all false.
            If accessor.Has29Params Then
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                param28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' param29 is the last field read by this branch. accessor.param30 is read only by
                ' the thirty-argument branch below.
                param29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Example: twenty-nine values from 1 to 29, with 13 replaced by -13, give -13.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Thirty is the highest count handled here, matching param30, the last argument
            ' field read. A step with more arguments than this matches no branch and ends at
            ' the final return without being resolved.
            If accessor.Has30Params Then
                ' Thirty arguments. This is the last branch that can resolve the step. It is
                ' reached only when all twenty-nine lower flags were false.
                app = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                param28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                param29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' accessor.param30 is read only here. No other branch reads it, so a value in that
                ' field matters only when Has30Params is true.
                param30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' This is the widest call, with all thirty arguments in their script order. To
                ' support more arguments, a new branch with its own flag and call would be
                ' needed after this one.
                result = app.Min(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29, param30)

                ' The thirty-argument result is stored the same way as every smaller count. For
                ' example, the numbers 1 to 30 with 7 replaced by -7 store the converted value of
                ' -7.
                accessor.result = DoubleType.Result(result)
                ' Setting the flag after the store keeps the same ordering as every other branch,
                ' so callers can rely on it regardless of the argument count.
                accessor.resolved = True
                ' This is the last early return. Past it, only the final return remains, and it
                ' neither calls Min nor sets the flag.
                Return accessor.result
            End If

            ' This is reached only when no HasNParams flag is true, which includes a call with
            ' no arguments and a call with more than thirty. In that case Min is never called,
            ' accessor.resolved is not touched, and whatever accessor.result already held is
            ' returned as it stands. A caller cannot tell from the return value alone that
            ' nothing was computed, so check accessor.resolved.
            Return accessor.result
        End Function

    End Class
End Class
