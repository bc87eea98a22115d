Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Partial Public Class ChooseResolver
    Inherits AbstractExcelResolver


    Partial Public Class action_worksheetfunction_choose
        Inherits ElementResolverAction

        ''' <summary>
        ''' Resolves a CHOOSE step. It reads the object made by the previous step, parses the step's
        ''' arguments, and calls Choose on that object with the arguments in order. It then stores
        ''' the wrapped value on the accessor. The count flags are tested from 2 up to 30, and the
        ''' first true one decides how many arguments are passed. If two flags were ever true
        ''' together, the smaller count would win. A count with no branch (zero, one, or above
        ''' thirty) falls through to the last line without calling Choose.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    ' Declared As Object, so every Choose call below is late-bound. The object
                    ' from the previous step decides at run time which member runs and whether it
                    ' accepts the argument count, so a mismatch only fails when the call is made.
                    Dim obj As Object
                    ' Two arguments is the smallest case: the index and a single value, so the
                    ' only index that selects anything is 1.
                    If accessor.Has2Params Then
                        ' The previous step's result is read before any argument is parsed. If
                        ' prev or its result is Nothing, this line throws and no parsing is done.
                        obj= accessor.prev.result.Obj
                        ' Declared without a type, so these locals are Object and pass whatever
                        ' the parser returns straight to Choose with no conversion. Each If block
                        ' has its own scope, which is what lets every branch below reuse the same
                        ' names.
                        Dim p1_0, p2_0
                        ' The first parsed argument becomes the index of the worksheet function,
                        ' so param1 must stay first. The arguments go through in their script
                        ' order, and swapping any two would select a different value or fail.
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        ' Arguments are parsed one at a time from param1 upward. If one fails, the
                        ' ones after it are not parsed and Choose is never reached.
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    
                        ' CHOOSE returns the value at the 1-based position given by the first
                        ' argument, counting from the second: Choose(2, "a", "b", "c") gives "b".
                        ' A fractional index is truncated, so 2.7 also gives "b". An index below 1
                        ' or past the last value makes the worksheet function fail. That failure
                        ' leaves this call as an exception, so the result is not stored and the
                        ' step is not marked.
                        Dim result= obj.Choose(p1_0, p2_0)
                
                        ' The result is stored before the step is flagged. If the wrapping throws,
                        ' the step is not marked resolved.
                        accessor.result = ObjectType.Result(result)
                        ' Only a branch that reached Choose sets this. A step whose count matches
                        ' no branch keeps whatever resolved state it already had.
                        accessor.resolved = True
                        ' Returns the wrapped value just stored on the accessor, not the raw value
                        ' Choose produced.
                        Return accessor.result
                    End IF
                    ' Three arguments: the index and two values, so a valid index is 1 or 2.
                    If accessor.Has3Params Then
                        ' The previous step's object is read again inside this branch rather than
                        ' once above all the tests. A step whose count matches no flag therefore
                        ' never touches prev at all.
                        obj= accessor.prev.result.Obj
                        ' Three locals for three arguments. The count in this Dim, the number of
                        ' parse lines and the number of arguments passed to Choose must all equal
                        ' the flag's number, so changing one means changing all three.
                        Dim p1_0, p2_0, p3_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        ' param3 is the highest parameter read in this branch. A parameter with a
                        ' larger number is not read here, even if the accessor holds one.
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                    
                        ' With three arguments, p1_0 is the index and p2_0 and p3_0 are the
                        ' values. An index of 1 returns p2_0 and an index of 2 returns p3_0. An
                        ' index of 3 has nothing to select, so the call fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0)
                
                        ' accessor.result is overwritten only at this point. An exception from any
                        ' parse or from Choose leaves the value it held before this call in place.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' This early return keeps the Has4Params to Has30Params tests from running
                        ' once this branch has resolved the step.
                        Return accessor.result
                    End IF
                    ' Four arguments: the index and three values, so a valid index is 1 to 3.
                    If accessor.Has4Params Then
                        ' obj is declared once above every If block and is overwritten here. Only
                        ' one branch runs per call, because each branch that matches ends in a
                        ' Return.
                        obj= accessor.prev.result.Obj
                        ' Four locals: p1_0 carries the index and p2_0 to p4_0 carry the three
                        ' candidate values, in that order.
                        Dim p1_0, p2_0, p3_0, p4_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        ' param4 is parsed last. If it throws, p1_0 to p3_0 have already been
                        ' parsed but are dropped, and nothing is stored on the accessor.
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                    
                        ' Worked case: an index of 3 returns p4_0, the third value. An index of
                        ' 2.9 is truncated to 2 and returns p3_0.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0)
                
                        ' The wrapped value replaces any earlier result on the accessor. Later
                        ' steps that read prev.result.Obj see what this branch stores here.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Leaving here means the remaining flag tests, Has5Params and above, are
                        ' not evaluated for this step.
                        Return accessor.result
                    End IF
                    ' Five arguments: the index and four values, so a valid index is 1 to 4.
                    If accessor.Has5Params Then
                        ' The object is taken from the previous step's stored result, so that step
                        ' must already have produced a result before this one runs.
                        obj= accessor.prev.result.Obj
                        ' Five locals: the index plus four values. p5_0 is the last one that
                        ' Choose can return in this branch.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        ' param5 ends the parse sequence for this count. Every parse runs before
                        ' Choose, so a failure in param5 still costs the four earlier parses.
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                    
                        ' With four values, an index of 4 returns p5_0, the last of them. An index
                        ' of 5 is one past the end, and the worksheet function fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0)
                
                        ' Wrapping happens only after Choose returns. A failure inside Choose
                        ' therefore never reaches ObjectType.Result.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' The early return gives this count priority over every larger count
                        ' tested after it.
                        Return accessor.result
                    End IF
                    ' Six arguments: the index and five values, so a valid index is 1 to 5.
                    If accessor.Has6Params Then
                        ' This is the same read of prev.result.Obj as in the earlier branches. It
                        ' takes place only after Has6Params has tested true.
                        obj= accessor.prev.result.Obj
                        ' Six locals, one per argument. The index is p1_0 and the five values are
                        ' p2_0 to p6_0.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        ' param6 is the final parameter parsed for a six-argument step. param7 and
                        ' above are not consulted here.
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                    
                        ' An index of 0 is below 1, so Choose(0, …) fails rather than returning
                        ' p2_0. An index of 5 returns p6_0.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0)
                
                        ' Both the stored result and the resolved flag change only after Choose
                        ' succeeds, so a failed call leaves both as they were.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' The caller receives the same object that was just placed in
                        ' accessor.result.
                        Return accessor.result
                    End IF
                    ' Seven arguments: the index and six values, so a valid index is 1 to 6.
                    If accessor.Has7Params Then
                        ' obj is Object, so whatever type the previous step stored is accepted
                        ' here. Whether it has a Choose member is only checked when the call runs.
                        obj= accessor.prev.result.Obj
                        ' Seven locals: p1_0 is the index, and p2_0 to p7_0 hold six values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        ' param7 is the last parse in this branch. The order from param1 up
                        ' matches the order in which the values are passed to Choose.
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                    
                        ' Worked case: an index of 6.5 is truncated to 6 and returns p7_0. An
                        ' index of 1 returns p2_0, and an index of 7 fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0)
                
                        ' accessor.result receives the wrapped form of the late-bound result, not
                        ' the raw value that Choose returned.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Returning here ends the method, so Has8Params and the tests after it are
                        ' never checked for a seven-argument step.
                        Return accessor.result
                    End IF
                    ' Eight arguments: the index and seven values, so a valid index is 1 to 7.
                    If accessor.Has8Params Then
                        ' The previous step's object is fetched only once this branch is chosen.
                        ' Its result must not be Nothing, or this line throws before any parsing.
                        obj= accessor.prev.result.Obj
                        ' Eight locals. Adding or removing one without matching the parse lines
                        ' and the Choose argument list breaks the alignment of index and values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        ' param8 closes the parse sequence. Each earlier parameter has already
                        ' been converted by ScriptUtils.ParseAccessorParam before this one.
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                    
                        ' With seven values, index 7 returns p8_0 and index 3 returns p4_0. Any
                        ' index above 7 fails inside the worksheet function.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0)
                
                        ' The result is stored before resolved is set, so a reader never finds the
                        ' step marked resolved without its result in place.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' The method returns from this branch, and the ninth-count test and later
                        ' ones are skipped.
                        Return accessor.result
                    End IF
                    ' Nine arguments: the index and eight values, so a valid index is 1 to 8.
                    If accessor.Has9Params Then
                        ' This is the same per-branch read. Keeping it inside the If means a step
                        ' with nine arguments reads prev exactly once.
                        obj= accessor.prev.result.Obj
                        ' Nine locals: the index, then eight values in script order, p2_0 to p9_0.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        ' param9 is the last parameter this branch reads. Anything stored in
                        ' param10 or above is ignored for a nine-argument step.
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                    
                        ' Worked case: an index of 8 selects p9_0, the eighth value. An index of
                        ' 8.99 also truncates to 8 and gives p9_0.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0)
                
                        ' Any earlier content of accessor.result is replaced here. This branch
                        ' does not merge with it or keep it.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Control leaves the method here, so a nine-argument step cannot reach the
                        ' larger-count branches.
                        Return accessor.result
                    End IF
                    ' Ten arguments: the index and nine values, so a valid index is 1 to 9.
                    If accessor.Has10Params Then
                        ' The object read here becomes the target of the late-bound Choose call
                        ' further down.
                        obj= accessor.prev.result.Obj
                        ' Ten locals: p1_0 is the index, and p2_0 to p10_0 are nine values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        ' param10 is the last parse for this count. Because the parses run in
                        ' numbered order, a failure on param10 comes after all nine others have
                        ' run.
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                    
                        ' With nine values, index 9 returns p10_0 and index 10 fails. Index 1
                        ' returns p2_0, the first value after the index.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0)
                
                        ' The wrapped value is what later steps read back through prev.result.Obj.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Returning ends evaluation for this step. The next flag test,
                        ' Has11Params, is not evaluated.
                        Return accessor.result
                    End IF
                    ' Eleven arguments: the index and ten values, so a valid index is 1 to 10.
                    If accessor.Has11Params Then
                        ' As in every branch, prev.result.Obj is read before any parameter is
                        ' parsed, so a missing previous result fails ahead of the parsing.
                        obj= accessor.prev.result.Obj
                        ' Eleven locals, one index and ten values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        ' param11 is the last one parsed. The Choose call below passes exactly
                        ' these eleven locals.
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                    
                        ' Worked case: an index of 5 returns p6_0, the fifth value. An index of 10
                        ' returns p11_0, the last valid choice, and 11 fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0)
                
                        ' Storing happens only once Choose has returned, so the accessor never
                        ' holds a result wrapped from a failed call.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Early return: the larger-count branches below do not run for an
                        ' eleven-argument step.
                        Return accessor.result
                    End IF
                    ' Twelve arguments: the index and eleven values, so a valid index is 1 to 11.
                    If accessor.Has12Params Then
                        ' The object for this step comes from the previous accessor in the chain.
                        obj= accessor.prev.result.Obj
                        ' Twelve locals: the index in p1_0 and eleven values, p2_0 to p12_0.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        ' param12 is the last parse for a twelve-argument step. param13 and above
                        ' stay unread.
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                    
                        ' With eleven values, index 11 gives p12_0. An index of -1 is below 1 and
                        ' fails instead of wrapping around.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0)
                
                        ' The result becomes visible on the accessor only after every parse and
                        ' the Choose call have finished without an exception.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' The method returns from this branch, so Has13Params and the later flags
                        ' are never tested.
                        Return accessor.result
                    End IF
                    ' Thirteen arguments: the index and twelve values, so a valid index is 1 to
                    ' 12.
                    If accessor.Has13Params Then
                        ' This branch reads prev only after Has13Params has tested true.
                        obj= accessor.prev.result.Obj
                        ' Thirteen locals: the index plus twelve values. The last value, p13_0, is
                        ' reached with an index of 12.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        ' param13 is the last parameter parsed here. The numbering of the locals
                        ' matches the numbering of the accessor parameters one for one.
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                    
                        ' Worked case: an index of 12 returns p13_0, and 12.4 truncates to the
                        ' same position. An index of 13 has no value and fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0)
                
                        ' The previous content of accessor.result, if any, is discarded here.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Return here, so the fourteen-argument test and those after it do not
                        ' run.
                        Return accessor.result
                    End IF
                    ' Fourteen arguments: the index and thirteen values, so a valid index is 1 to
                    ' 13.
                    If accessor.Has14Params Then
                        ' The object from the previous step is the receiver of the late-bound
                        ' Choose below.
                        obj= accessor.prev.result.Obj
                        ' Fourteen locals. Keeping this Dim, the parse lines and the Choose
                        ' argument list the same length is what lets the index select the intended
                        ' value.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        ' param14 is the last parse for a fourteen-argument step.
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                    
                        ' With thirteen values, index 13 returns p14_0 and index 7 returns p8_0.
                        ' An index above 13 fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0)
                
                        ' The stored value is the wrapped form of whatever Choose selected from
                        ' p2_0 to p14_0.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' The early return stops any further flag tests for this step.
                        Return accessor.result
                    End IF
                    ' Fifteen arguments: the index and fourteen values, so a valid index is 1 to
                    ' 14.
                    If accessor.Has15Params Then
                        ' This is a per-branch read of prev.result.Obj, done only after
                        ' Has15Params has tested true.
                        obj= accessor.prev.result.Obj
                        ' Fifteen locals: p1_0 is the index and fourteen values follow.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        ' param15 is the last parameter read in this branch. Higher-numbered
                        ' parameters are not parsed.
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                    
                        ' Worked case: an index of 14 returns p15_0, the last value here, and 14.7
                        ' also truncates to 14. An index of 15 fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0)
                
                        ' The result is replaced only once Choose has succeeded, so a failure
                        ' anywhere above leaves accessor.result untouched.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Returning ends the method, and the tests from Has16Params on are
                        ' skipped.
                        Return accessor.result
                    End IF
                    ' Sixteen arguments: the index and fifteen values, so a valid index is 1 to
                    ' 15.
                    If accessor.Has16Params Then
                        ' The previous step's object is fetched here and nowhere else in this
                        ' branch.
                        obj= accessor.prev.result.Obj
                        ' Sixteen locals: the index and fifteen values, p2_0 to p16_0.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        ' param16 is parsed last. The fifteen parses before it have already run by
                        ' this point.
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                    
                        ' With fifteen values, index 15 gives p16_0 and index 1 gives p2_0. Index
                        ' 16 is past the end and fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0)
                
                        ' The wrapped result is stored before resolved is set, so an exception
                        ' while wrapping leaves the step unmarked.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Control leaves here, and larger counts are not tried for a
                        ' sixteen-argument step.
                        Return accessor.result
                    End IF
                    ' Seventeen arguments: the index and sixteen values, so a valid index is 1 to
                    ' 16.
                    If accessor.Has17Params Then
                        ' Reading prev inside the branch means the read happens once per call,
                        ' whichever count matched.
                        obj= accessor.prev.result.Obj
                        ' Seventeen locals: one index and sixteen values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        ' param17 is the last parse for this count. Its value becomes the last
                        ' argument passed to Choose.
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                    
                        ' Worked case: an index of 16 returns p17_0. An index of 9.2 truncates to
                        ' 9 and returns p10_0, the ninth value.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0)
                
                        ' Whatever the accessor held before is replaced by the wrapped form of
                        ' this call's result.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' This return keeps Has18Params and the higher flags from being evaluated.
                        Return accessor.result
                    End IF
                    ' Eighteen arguments: the index and seventeen values, so a valid index is 1 to
                    ' 17.
                    If accessor.Has18Params Then
                        ' The receiver of the late-bound call is read here, after Has18Params has
                        ' tested true.
                        obj= accessor.prev.result.Obj
                        ' Eighteen locals: p1_0 as the index and seventeen values, p2_0 to p18_0.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        ' param18 is the last one parsed. The parses run strictly from param1 to
                        ' param18, with no skipping.
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                    
                        ' With seventeen values, index 17 returns p18_0. Index 18 or higher fails,
                        ' as does any index below 1.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0)
                
                        ' Storing happens only after the full Choose call returns, so a partial
                        ' result is never stored.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' The early return ends evaluation for an eighteen-argument step.
                        Return accessor.result
                    End IF
                    ' Nineteen arguments: the index and eighteen values, so a valid index is 1 to
                    ' 18.
                    If accessor.Has19Params Then
                        ' This is the same read of the previous step's object as in the
                        ' smaller-count branches.
                        obj= accessor.prev.result.Obj
                        ' Nineteen locals: one index and eighteen values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                        ' param19 is the last parse in this branch. param20 and above are not
                        ' read.
                        p19_0 = ScriptUtils.ParseAccessorParam(accessor.param19)
                    
                        ' Worked case: an index of 18 returns p19_0, the last value. An index of 2
                        ' returns p3_0, the second value.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0)
                
                        ' The accessor's result becomes the wrapped form of the value Choose
                        ' picked from p2_0 to p19_0.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Returning here skips the tests from Has20Params through Has30Params.
                        Return accessor.result
                    End IF
                    ' Twenty arguments: the index and nineteen values, so a valid index is 1 to
                    ' 19.
                    If accessor.Has20Params Then
                        ' The object is re-read inside this branch. It is not carried over from
                        ' any earlier branch, because none of them ran.
                        obj= accessor.prev.result.Obj
                        ' Twenty locals: the index and nineteen values, p2_0 to p20_0.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                        p19_0 = ScriptUtils.ParseAccessorParam(accessor.param19)
                        ' param20 is the last parameter parsed for a twenty-argument step.
                        p20_0 = ScriptUtils.ParseAccessorParam(accessor.param20)
                    
                        ' With nineteen values, index 19 returns p20_0. Index 10 returns p11_0,
                        ' and index 20 fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0)
                
                        ' Nothing is written to accessor.result until this line, so every earlier
                        ' failure leaves it as it was.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' The method returns, and Has21Params and above are never checked.
                        Return accessor.result
                    End IF
                    ' Twenty-one arguments: the index and twenty values, so a valid index is 1 to
                    ' 20.
                    If accessor.Has21Params Then
                        ' The previous step's result is read after the flag check, not before the
                        ' first test.
                        obj= accessor.prev.result.Obj
                        ' Twenty-one locals: one index followed by twenty values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                        p19_0 = ScriptUtils.ParseAccessorParam(accessor.param19)
                        p20_0 = ScriptUtils.ParseAccessorParam(accessor.param20)
                        ' param21 is parsed last. Each of the twenty earlier parses has already
                        ' completed.
                        p21_0 = ScriptUtils.ParseAccessorParam(accessor.param21)
                    
                        ' Worked case: an index of 20 returns p21_0, and 20.5 truncates to the
                        ' same value. An index of 21 is past the end and fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0)
                
                        ' The wrapped result replaces any value stored on the accessor before this
                        ' call.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' This early return stops the later count tests for this step.
                        Return accessor.result
                    End IF
                    ' Twenty-two arguments: the index and twenty-one values, so a valid index is 1
                    ' to 21.
                    If accessor.Has22Params Then
                        ' The object that receives Choose comes from the previous step's stored
                        ' result.
                        obj= accessor.prev.result.Obj
                        ' Twenty-two locals: p1_0 is the index and p2_0 to p22_0 are twenty-one
                        ' values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                        p19_0 = ScriptUtils.ParseAccessorParam(accessor.param19)
                        p20_0 = ScriptUtils.ParseAccessorParam(accessor.param20)
                        p21_0 = ScriptUtils.ParseAccessorParam(accessor.param21)
                        ' param22 is the last parameter read for this count. param23 and above are
                        ' ignored.
                        p22_0 = ScriptUtils.ParseAccessorParam(accessor.param22)
                    
                        ' With twenty-one values, index 21 returns p22_0 and index 4 returns p5_0.
                        ' Index 22 fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0)
                
                        ' Storing follows the Choose call, so the accessor never holds a result
                        ' from a call that threw.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Return here, so the tests for twenty-three arguments and more are
                        ' skipped.
                        Return accessor.result
                    End IF
                    ' Twenty-three arguments: the index and twenty-two values, so a valid index is
                    ' 1 to 22.
                    If accessor.Has23Params Then
                        ' As in each branch, the previous step's object is read here once and
                        ' becomes the late-bound receiver.
                        obj= accessor.prev.result.Obj
                        ' Twenty-three locals: the index and twenty-two values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                        p19_0 = ScriptUtils.ParseAccessorParam(accessor.param19)
                        p20_0 = ScriptUtils.ParseAccessorParam(accessor.param20)
                        p21_0 = ScriptUtils.ParseAccessorParam(accessor.param21)
                        p22_0 = ScriptUtils.ParseAccessorParam(accessor.param22)
                        ' param23 is the last parse in this branch, and it feeds the final
                        ' argument of Choose.
                        p23_0 = ScriptUtils.ParseAccessorParam(accessor.param23)
                    
                        ' Worked case: an index of 22 returns p23_0. An index of 11.9 truncates to
                        ' 11 and returns p12_0.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0)
                
                        ' The earlier content of accessor.result is overwritten with the wrapped
                        ' selection.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Returning ends the method before Has24Params is tested.
                        Return accessor.result
                    End IF
                    ' Twenty-four arguments: the index and twenty-three values, so a valid index
                    ' is 1 to 23.
                    If accessor.Has24Params Then
                        ' The receiver is read from the previous step only once this count has
                        ' matched.
                        obj= accessor.prev.result.Obj
                        ' Twenty-four locals: one index followed by twenty-three values, p2_0 to
                        ' p24_0.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                        p19_0 = ScriptUtils.ParseAccessorParam(accessor.param19)
                        p20_0 = ScriptUtils.ParseAccessorParam(accessor.param20)
                        p21_0 = ScriptUtils.ParseAccessorParam(accessor.param21)
                        p22_0 = ScriptUtils.ParseAccessorParam(accessor.param22)
                        p23_0 = ScriptUtils.ParseAccessorParam(accessor.param23)
                        ' param24 is the last parameter parsed for a twenty-four-argument step.
                        p24_0 = ScriptUtils.ParseAccessorParam(accessor.param24)
                    
                        ' With twenty-three values, index 23 returns p24_0. An index of 24 or 0
                        ' fails inside the worksheet function.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0)
                
                        ' The wrapped value is stored only after all twenty-four parses and the
                        ' Choose call have succeeded.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' This early return keeps the five remaining larger-count tests from
                        ' running.
                        Return accessor.result
                    End IF
                    ' Twenty-five arguments: the index and twenty-four values, so a valid index is
                    ' 1 to 24.
                    If accessor.Has25Params Then
                        ' This is the same per-branch read of prev.result.Obj, taken after
                        ' Has25Params has tested true.
                        obj= accessor.prev.result.Obj
                        ' Twenty-five locals: p1_0 is the index and twenty-four values follow.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0, p25_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                        p19_0 = ScriptUtils.ParseAccessorParam(accessor.param19)
                        p20_0 = ScriptUtils.ParseAccessorParam(accessor.param20)
                        p21_0 = ScriptUtils.ParseAccessorParam(accessor.param21)
                        p22_0 = ScriptUtils.ParseAccessorParam(accessor.param22)
                        p23_0 = ScriptUtils.ParseAccessorParam(accessor.param23)
                        p24_0 = ScriptUtils.ParseAccessorParam(accessor.param24)
                        ' param25 is parsed last. Parameters above it are not read in this branch.
                        p25_0 = ScriptUtils.ParseAccessorParam(accessor.param25)
                    
                        ' Worked case: an index of 24 returns p25_0, the last value, and an index
                        ' of 12 returns p13_0. Index 25 fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0, p25_0)
                
                        ' accessor.result is replaced here, after Choose has returned.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' The method returns, so the tests from Has26Params to Has30Params are not
                        ' evaluated.
                        Return accessor.result
                    End IF
                    ' Twenty-six arguments: the index and twenty-five values, so a valid index is
                    ' 1 to 25.
                    If accessor.Has26Params Then
                        ' The previous step's object is read once, inside this branch.
                        obj= accessor.prev.result.Obj
                        ' Twenty-six locals: one index and twenty-five values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0, p25_0, p26_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                        p19_0 = ScriptUtils.ParseAccessorParam(accessor.param19)
                        p20_0 = ScriptUtils.ParseAccessorParam(accessor.param20)
                        p21_0 = ScriptUtils.ParseAccessorParam(accessor.param21)
                        p22_0 = ScriptUtils.ParseAccessorParam(accessor.param22)
                        p23_0 = ScriptUtils.ParseAccessorParam(accessor.param23)
                        p24_0 = ScriptUtils.ParseAccessorParam(accessor.param24)
                        p25_0 = ScriptUtils.ParseAccessorParam(accessor.param25)
                        ' param26 is the last parse for this count. The parses run from param1 up,
                        ' in the same order as the arguments to Choose.
                        p26_0 = ScriptUtils.ParseAccessorParam(accessor.param26)
                    
                        ' With twenty-five values, index 25 returns p26_0, and 25.3 truncates to
                        ' the same result. Index 26 fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0, p25_0, p26_0)
                
                        ' Storing happens after the call, so a failed Choose leaves whatever the
                        ' accessor held before.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' The early return ends evaluation here for a twenty-six-argument step.
                        Return accessor.result
                    End IF
                    ' Twenty-seven arguments: the index and twenty-six values, so a valid index is
                    ' 1 to 26.
                    If accessor.Has27Params Then
                        ' The late-bound receiver is read from the previous step after Has27Params
                        ' has tested true.
                        obj= accessor.prev.result.Obj
                        ' Twenty-seven locals: p1_0 as the index and twenty-six values, p2_0 to
                        ' p27_0.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0, p25_0, p26_0, p27_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                        p19_0 = ScriptUtils.ParseAccessorParam(accessor.param19)
                        p20_0 = ScriptUtils.ParseAccessorParam(accessor.param20)
                        p21_0 = ScriptUtils.ParseAccessorParam(accessor.param21)
                        p22_0 = ScriptUtils.ParseAccessorParam(accessor.param22)
                        p23_0 = ScriptUtils.ParseAccessorParam(accessor.param23)
                        p24_0 = ScriptUtils.ParseAccessorParam(accessor.param24)
                        p25_0 = ScriptUtils.ParseAccessorParam(accessor.param25)
                        p26_0 = ScriptUtils.ParseAccessorParam(accessor.param26)
                        ' param27 is the last parameter parsed here. param28 and above are
                        ' ignored.
                        p27_0 = ScriptUtils.ParseAccessorParam(accessor.param27)
                    
                        ' Worked case: an index of 26 returns p27_0 and an index of 1 returns
                        ' p2_0. An index of 27 fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0, p25_0, p26_0, p27_0)
                
                        ' The wrapped value replaces any earlier result on the accessor.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Returning here stops the three remaining count tests.
                        Return accessor.result
                    End IF
                    ' Twenty-eight arguments: the index and twenty-seven values, so a valid index
                    ' is 1 to 27.
                    If accessor.Has28Params Then
                        ' This is the same read of the previous step's object, done only once this
                        ' branch has matched.
                        obj= accessor.prev.result.Obj
                        ' Twenty-eight locals: the index and twenty-seven values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0, p25_0, p26_0, p27_0, p28_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                        p19_0 = ScriptUtils.ParseAccessorParam(accessor.param19)
                        p20_0 = ScriptUtils.ParseAccessorParam(accessor.param20)
                        p21_0 = ScriptUtils.ParseAccessorParam(accessor.param21)
                        p22_0 = ScriptUtils.ParseAccessorParam(accessor.param22)
                        p23_0 = ScriptUtils.ParseAccessorParam(accessor.param23)
                        p24_0 = ScriptUtils.ParseAccessorParam(accessor.param24)
                        p25_0 = ScriptUtils.ParseAccessorParam(accessor.param25)
                        p26_0 = ScriptUtils.ParseAccessorParam(accessor.param26)
                        p27_0 = ScriptUtils.ParseAccessorParam(accessor.param27)
                        ' param28 is parsed last for a twenty-eight-argument step.
                        p28_0 = ScriptUtils.ParseAccessorParam(accessor.param28)
                    
                        ' With twenty-seven values, index 27 returns p28_0. An index of 14.6
                        ' truncates to 14 and returns p15_0.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0, p25_0, p26_0, p27_0, p28_0)
                
                        ' The accessor's result is set only after every step above has completed
                        ' without throwing.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' The method returns, and the twenty-nine and thirty argument tests are
                        ' skipped.
                        Return accessor.result
                    End IF
                    ' Twenty-nine arguments: the index and twenty-eight values, so a valid index
                    ' is 1 to 28.
                    If accessor.Has29Params Then
                        ' The previous step's object is read here for the second-largest count.
                        obj= accessor.prev.result.Obj
                        ' Twenty-nine locals: p1_0 is the index and p2_0 to p29_0 hold
                        ' twenty-eight values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0, p25_0, p26_0, p27_0, p28_0, p29_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                        p19_0 = ScriptUtils.ParseAccessorParam(accessor.param19)
                        p20_0 = ScriptUtils.ParseAccessorParam(accessor.param20)
                        p21_0 = ScriptUtils.ParseAccessorParam(accessor.param21)
                        p22_0 = ScriptUtils.ParseAccessorParam(accessor.param22)
                        p23_0 = ScriptUtils.ParseAccessorParam(accessor.param23)
                        p24_0 = ScriptUtils.ParseAccessorParam(accessor.param24)
                        p25_0 = ScriptUtils.ParseAccessorParam(accessor.param25)
                        p26_0 = ScriptUtils.ParseAccessorParam(accessor.param26)
                        p27_0 = ScriptUtils.ParseAccessorParam(accessor.param27)
                        p28_0 = ScriptUtils.ParseAccessorParam(accessor.param28)
                        ' param29 is the last parameter read in this branch. param30 is not parsed
                        ' here.
                        p29_0 = ScriptUtils.ParseAccessorParam(accessor.param29)
                    
                        ' Worked case: an index of 28 returns p29_0, the last value. An index of
                        ' 29 is past the end and fails.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0, p25_0, p26_0, p27_0, p28_0, p29_0)
                
                        ' Any earlier result on the accessor is replaced by this wrapped
                        ' selection.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' Returning here leaves only the thirty-argument test unevaluated.
                        Return accessor.result
                    End IF
                    ' Thirty arguments is the largest case, matching the thirty arguments the
                    ' Excel WorksheetFunction.Choose method takes. That is the index and
                    ' twenty-nine values, so a valid index is 1 to 29. A step with more arguments
                    ' has no branch and falls through.
                    If accessor.Has30Params Then
                        ' This is the last branch that reads the previous step's object. A step
                        ' with no matching flag skips every such read.
                        obj= accessor.prev.result.Obj
                        ' Thirty locals, the most this method declares: one index and twenty-nine
                        ' values.
                        Dim p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0, p25_0, p26_0, p27_0, p28_0, p29_0, p30_0
                        p1_0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                        p2_0 = ScriptUtils.ParseAccessorParam(accessor.param2)
                        p3_0 = ScriptUtils.ParseAccessorParam(accessor.param3)
                        p4_0 = ScriptUtils.ParseAccessorParam(accessor.param4)
                        p5_0 = ScriptUtils.ParseAccessorParam(accessor.param5)
                        p6_0 = ScriptUtils.ParseAccessorParam(accessor.param6)
                        p7_0 = ScriptUtils.ParseAccessorParam(accessor.param7)
                        p8_0 = ScriptUtils.ParseAccessorParam(accessor.param8)
                        p9_0 = ScriptUtils.ParseAccessorParam(accessor.param9)
                        p10_0 = ScriptUtils.ParseAccessorParam(accessor.param10)
                        p11_0 = ScriptUtils.ParseAccessorParam(accessor.param11)
                        p12_0 = ScriptUtils.ParseAccessorParam(accessor.param12)
                        p13_0 = ScriptUtils.ParseAccessorParam(accessor.param13)
                        p14_0 = ScriptUtils.ParseAccessorParam(accessor.param14)
                        p15_0 = ScriptUtils.ParseAccessorParam(accessor.param15)
                        p16_0 = ScriptUtils.ParseAccessorParam(accessor.param16)
                        p17_0 = ScriptUtils.ParseAccessorParam(accessor.param17)
                        p18_0 = ScriptUtils.ParseAccessorParam(accessor.param18)
                        p19_0 = ScriptUtils.ParseAccessorParam(accessor.param19)
                        p20_0 = ScriptUtils.ParseAccessorParam(accessor.param20)
                        p21_0 = ScriptUtils.ParseAccessorParam(accessor.param21)
                        p22_0 = ScriptUtils.ParseAccessorParam(accessor.param22)
                        p23_0 = ScriptUtils.ParseAccessorParam(accessor.param23)
                        p24_0 = ScriptUtils.ParseAccessorParam(accessor.param24)
                        p25_0 = ScriptUtils.ParseAccessorParam(accessor.param25)
                        p26_0 = ScriptUtils.ParseAccessorParam(accessor.param26)
                        p27_0 = ScriptUtils.ParseAccessorParam(accessor.param27)
                        p28_0 = ScriptUtils.ParseAccessorParam(accessor.param28)
                        p29_0 = ScriptUtils.ParseAccessorParam(accessor.param29)
                        ' param30 is the highest parameter this method reads. No branch parses any
                        ' parameter above it.
                        p30_0 = ScriptUtils.ParseAccessorParam(accessor.param30)
                    
                        ' With twenty-nine values, index 29 returns p30_0 and index 15 returns
                        ' p16_0. Any index of 30 or more fails, as does any below 1.
                        Dim result= obj.Choose(p1_0, p2_0, p3_0, p4_0, p5_0, p6_0, p7_0, p8_0, p9_0, p10_0, p11_0, p12_0, p13_0, p14_0, p15_0, p16_0, p17_0, p18_0, p19_0, p20_0, p21_0, p22_0, p23_0, p24_0, p25_0, p26_0, p27_0, p28_0, p29_0, p30_0)
                
                        ' The wrapped selection is stored only after all thirty parses and the
                        ' Choose call have finished.
                        accessor.result = ObjectType.Result(result)
                        accessor.resolved = True
                        ' This is the last early return. Past this point only the fall-through
                        ' return remains.
                        Return accessor.result
                    End IF
            ' Reached only when none of the flags from 2 to 30 is true. Choose is not called and
            ' resolved is left as it was. Whatever accessor.result already held is returned
            ' unchanged.
            Return accessor.result
        End Function

    End Class

End Class
