' Resolves a script element that calls RTD on the object produced by the previous element in an
' accessor chain. Execute picks one branch from the accessor's Has3Params to Has30Params flags,
' takes the target from the previous accessor's wrapped result, and converts each raw parameter
' with ScriptUtils.ParseAccessorParam. It then makes a late-bound RTD call with three to thirty
' arguments. The return value is wrapped with ObjectType.Result, stored on the accessor and
' flagged as resolved, so a following element can read it the same way this one reads its
' predecessor. When no flag matches, the accessor comes back untouched.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Partial Public Class RTDResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_rtd
        Inherits ElementResolverAction

        ''' <summary>
        ''' The result depends on accessor.prev having been filled first, because the predecessor's
        ''' result supplies the object that RTD is called on. The ElseIf chain tests the flags from
        ''' three upward and stops at the first one that is true. If more than one flag could be
        ''' true at once, the lowest count wins. Every branch takes the same four steps: fetch the
        ''' target, parse the parameters from param1 upward, call RTD, then publish the wrapped
        ''' result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Locals such as p1 and methodResult are scoped to their own ElseIf block, which is
            ' why each branch can declare them again without conflict. Three is the smallest count
            ' handled here; lower counts fall through to the final Return.
            If (accessor.Has3Params) Then
                ' The target comes from the previous accessor's result through its Obj member. If
                ' prev or its result is Nothing, this throws NullReferenceException before any
                ' parameter is parsed, and the accessor stays unresolved.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Local names are shifted by one against parameter indices because p1 holds the
                ' target. Here param2 becomes p3, which is the second RTD argument.
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' With three parameters, only param1 to param3 are read. This branch does not look
                ' at any higher-numbered param.
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' p1 is typed Object, so this is a late-bound call, matched at run time by name,
                ' argument count and the runtime types of p2 to p4. If the target has no matching
                ' RTD member, the call throws and nothing below runs. For an Excel
                ' WorksheetFunction target, three arguments line up with a ProgID, a server and
                ' one topic.
                Dim methodResult As Object = p1.RTD(p2, p3, p4)
                ' The raw return is wrapped before it is stored. This keeps the same wrapped shape
                ' that this method itself reads from a predecessor through result.Obj, so a
                ' following element can read it the same way.
                accessor.result = ObjectType.Result(methodResult)
                ' resolved is set only after result has been written, so code that checks the flag
                ' finds the value already in place. An exception in parsing or in RTD leaves the
                ' flag as it was.
                accessor.resolved = True
                ' The wrapped value is returned rather than methodResult, so callers of Execute
                ' and readers of accessor.result see the same object.
                Return accessor.result
            ElseIf (accessor.Has4Params) Then
                ' This is the four-parameter case, reached only when Has3Params was false. The
                ' predecessor must already hold a result, since its Obj is the RTD target.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' param4 maps to p5, the last of four RTD arguments. The one-place shift between
                ' param and local names holds in every branch.
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Four parsed arguments are passed positionally, for example a ProgID, a server
                ' and two topics on a WorksheetFunction target. The overload is picked at run
                ' time.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5)
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                ' Returning here skips the remaining ElseIf tests, so no later branch runs for
                ' this call.
                Return accessor.result
            ElseIf (accessor.Has5Params) Then
                ' With five parameters, param1 to param5 become p2 to p6. A script call with
                ' arguments A, B, C, D and E therefore ends as RTD on the predecessor's object
                ' with the parsed forms of A to E, in that order.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' p6 comes from param5, the highest index this branch reads.
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Each argument is whatever ParseAccessorParam returned, so that conversion
                ' decides the runtime types the late binder matches against.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6)
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                ' Same exit as the other branches: the wrapped result is both stored and returned.
                Return accessor.result
            ElseIf (accessor.Has6Params) Then
                ' Six-parameter case. p1 is read before any parameter is parsed, so a missing
                ' target surfaces first, whatever the parameter values are.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' param6 into p7: the local index is always the parameter index plus one.
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six parsed values are passed in the order param1 to param6. Rearranging them
                ' would change which RTD argument each one fills.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7)
                accessor.result = ObjectType.Result(methodResult)
                ' The publish order is the same as in every branch: result first, then resolved,
                ' then the return.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has7Params) Then
                ' Seven parameters. The branches differ only in how many params they read and how
                ' many arguments they pass. A change to the shared steps has to be repeated in
                ' each branch to keep them alike.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' p8 comes from param7, the highest parameter read here.
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Worked count: seven parameters give seven RTD arguments, p2 to p8. There are
                ' eight locals because p1 is the target, not an argument.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8)
                accessor.result = ObjectType.Result(methodResult)
                ' Marks this accessor as done for any code that inspects resolved.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has8Params) Then
                ' Eight parameters. This branch is reached only when every flag from three to
                ' seven tested false.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' param8 becomes p9, the eighth and last argument.
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' This is a late-bound call with eight arguments. Any exception from the target
                ' propagates out of Execute with the accessor still unresolved.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9)
                ' This assignment replaces whatever accessor.result held before, including a value
                ' left by an earlier evaluation.
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has9Params) Then
                ' Nine parameters. The target is again read through the predecessor's Obj before
                ' any parsing starts.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' p10 receives param9, keeping the shift of one.
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Nine arguments: p2 to p10 in parameter order.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10)
                accessor.result = ObjectType.Result(methodResult)
                ' resolved turns true only on this successful path, after RTD has returned and its
                ' value has been wrapped.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has10Params) Then
                ' Ten parameters. Parsing runs strictly from param1 to param10, so if one of them
                ' throws, the later ones are never parsed.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' param10 maps to p11.
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Worked count: ten parameters yield ten arguments, and the highest local is p11.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11)
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                ' Returns the wrapped value that was just stored, not the raw RTD result.
                Return accessor.result
            ElseIf (accessor.Has11Params) Then
                ' Eleven parameters. This follows the same steps as the smaller branches, with one
                ' more parsed value.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' p12 comes from param11, the last one this branch reads.
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Eleven positional arguments go to the target's RTD member, which is looked up at
                ' run time.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12)
                accessor.result = ObjectType.Result(methodResult)
                ' The flag is set after the result, as in every branch.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has12Params) Then
                ' Twelve parameters. The predecessor's wrapped result must expose Obj, the same
                ' member this element's own stored result will carry.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' param12 becomes p13.
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Worked count: twelve parameters make twelve arguments, and the thirteen locals
                ' include the target.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13)
                accessor.result = ObjectType.Result(methodResult)
                ' If RTD throws, execution never gets here, so resolved stays unchanged.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has13Params) Then
                ' Thirteen parameters. This branch is reached only after twelve earlier flag tests
                ' failed.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' p14 comes from param13, the last index read here.
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Thirteen arguments. Their runtime types come from ParseAccessorParam, and the
                ' late binder matches against those types.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14)
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                ' Exits Execute at once, so no later branch runs for this call.
                Return accessor.result
            ElseIf (accessor.Has14Params) Then
                ' Fourteen parameters. The target is read first, then param1 to param14 in
                ' ascending order.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' param14 maps to p15.
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Fourteen arguments, p2 to p15. The argument count is always the parameter count,
                ' never the local count.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15)
                accessor.result = ObjectType.Result(methodResult)
                ' Same publish step as every branch: resolved only after result.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has15Params) Then
                ' Fifteen parameters. The structure is identical to the smaller branches, so any
                ' edit to one branch needs matching edits in the others.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' p16 receives param15.
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Worked count: fifteen parameters give fifteen arguments, and the last local is
                ' p16.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16)
                ' The wrapper replaces any earlier contents of accessor.result.
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has16Params) Then
                ' Sixteen parameters, with the target again taken from the predecessor's Obj.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' param16 becomes p17, the final argument here.
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Sixteen arguments, passed in parameter order to the late-bound RTD.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17)
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                ' Returns the freshly stored wrapper.
                Return accessor.result
            ElseIf (accessor.Has17Params) Then
                ' Seventeen parameters. Every flag from three to sixteen must have been false to
                ' get here.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' p18 comes from param17.
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' Worked count: seventeen parameters give seventeen arguments, p2 to p18.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18)
                accessor.result = ObjectType.Result(methodResult)
                ' resolved marks success only after the call and the wrapping have both completed.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has18Params) Then
                ' Eighteen parameters. The target must be available before parsing, since it is
                ' read first.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' param18 maps to p19.
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Eighteen arguments. A target without a matching RTD member makes this call
                ' throw, and nothing is published.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19)
                accessor.result = ObjectType.Result(methodResult)
                ' The publish order matches the other branches.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has19Params) Then
                ' Nineteen parameters, parsed from param1 upward after the target is fetched.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' p20 receives param19, the last index read here.
                Dim p20 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Worked count: nineteen parameters give nineteen arguments, and the highest local
                ' is p20.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20)
                accessor.result = ObjectType.Result(methodResult)
                ' The flag is set after the result is stored.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has20Params) Then
                ' Twenty parameters. This follows the same four steps with twenty parsed values.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' param20 becomes p21.
                Dim p21 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Twenty positional arguments. Their order follows param1 to param20 exactly.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21)
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                ' Returns the wrapper, not methodResult.
                Return accessor.result
            ElseIf (accessor.Has21Params) Then
                ' Twenty-one parameters. The target again comes from the predecessor's wrapped
                ' result.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' p22 comes from param21.
                Dim p22 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Worked count: twenty-one parameters give twenty-one arguments, p2 to p22.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22)
                ' The wrapper replaces any earlier accessor.result.
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has22Params) Then
                ' Twenty-two parameters, reached only after the lower counts failed.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' param22 maps to p23.
                Dim p23 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Twenty-two arguments, passed through a late-bound call resolved at run time.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23)
                accessor.result = ObjectType.Result(methodResult)
                ' resolved is set only on this successful path.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has23Params) Then
                ' Twenty-three parameters. As in every branch, the target is read before any
                ' parameter is parsed.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' p24 receives param23, the last index read here.
                Dim p24 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Worked count: twenty-three parameters give twenty-three arguments, and the last
                ' local is p24.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24)
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                ' Exits at once, so no later branch runs.
                Return accessor.result
            ElseIf (accessor.Has24Params) Then
                ' Twenty-four parameters. Parsing order is ascending, so a failure on one
                ' parameter stops all later ones.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' param24 becomes p25.
                Dim p25 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' Twenty-four arguments in parameter order.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25)
                accessor.result = ObjectType.Result(methodResult)
                ' The flag follows the stored result, as in every branch.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has25Params) Then
                ' Twenty-five parameters, following the same steps as the smaller branches.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p25 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' p26 comes from param25.
                Dim p26 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Worked count: twenty-five parameters give twenty-five arguments, p2 to p26.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26)
                ' The wrapped value keeps the shape that the next element reads through Obj.
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has26Params) Then
                ' Twenty-six parameters. The target is taken from the predecessor before parsing
                ' begins.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p25 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p26 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' param26 maps to p27.
                Dim p27 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Twenty-six arguments, passed positionally to the late-bound RTD.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27)
                accessor.result = ObjectType.Result(methodResult)
                ' resolved is set after the result is stored.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has27Params) Then
                ' Twenty-seven parameters, reached only when every lower flag was false.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p25 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p26 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p27 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' p28 receives param27, the last index read here.
                Dim p28 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' Worked count: twenty-seven parameters give twenty-seven arguments, and the
                ' highest local is p28.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28)
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                ' Returns the stored wrapper.
                Return accessor.result
            ElseIf (accessor.Has28Params) Then
                ' Twenty-eight parameters. The target comes first, then param1 to param28.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p25 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p26 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p27 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p28 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' param28 becomes p29.
                Dim p29 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' Twenty-eight arguments. For an Excel WorksheetFunction target, these would be a
                ' ProgID, a server and twenty-six topics.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29)
                accessor.result = ObjectType.Result(methodResult)
                ' The flag is set only after the call and the wrapping succeed.
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has29Params) Then
                ' Twenty-nine parameters, handled with the same four steps as every other branch.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p25 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p26 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p27 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p28 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p29 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' p30 comes from param29.
                Dim p30 As Object = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Worked count: twenty-nine parameters give twenty-nine arguments, p2 to p30.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30)
                ' The wrapper replaces any earlier accessor.result.
                accessor.result = ObjectType.Result(methodResult)
                accessor.resolved = True
                Return accessor.result
            ElseIf (accessor.Has30Params) Then
                ' Thirty parameters, the highest count this chain handles. The target is again the
                ' predecessor's Obj.
                Dim p1 As Object = accessor.prev.result.Obj
                ' cyrevan.script.common.ScriptUtils.ParseAccessorParam
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p12 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p13 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p14 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p15 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p16 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p17 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p18 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p19 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p20 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p21 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p22 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p23 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p24 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p25 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p26 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p27 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p28 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p29 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim p30 As Object = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 maps to p31, the last local in the method.
                Dim p31 As Object = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' Thirty arguments. For an Excel WorksheetFunction target, these would be a
                ' ProgID, a server and twenty-eight topics.
                Dim methodResult As Object = p1.RTD(p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30, p31)
                accessor.result = ObjectType.Result(methodResult)
                ' resolved is set after the result, matching every other branch.
                accessor.resolved = True
                Return accessor.result
            End If
            ' Reached only when no flag from Has3Params to Has30Params is true, for example with
            ' two parameters. accessor.result is returned as it was, which may be Nothing or a
            ' value from an earlier run, and resolved keeps its prior value.
            Return accessor.result
        End Function

    End Class 'action_worksheetfunction_rtd

End Class
