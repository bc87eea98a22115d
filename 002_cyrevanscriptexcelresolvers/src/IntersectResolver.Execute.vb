Imports cyrevan.script.common
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition
Imports cyrevan.script.msoffice

Partial Class IntersectResolver
    Inherits AbstractExcelCollectionResolver

    Partial Class action_application_intersect
        Inherits ElementResolverAction

        ''' <summary>
        ''' Runs the Intersect action for one accessor in the script chain. The object produced
        ''' by the previous accessor receives the call, and param1 up to paramN are the ranges
        ''' passed to it. Excel's Application.Intersect takes two required range arguments and
        ''' up to 28 optional ones, thirty in all, so there is one branch for each count from 2
        ''' to 30. On success the wrapped intersection is stored on the accessor, the accessor
        ''' is flagged resolved, and that same stored value is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' The HasNParams checks are tried in ascending order and only the first true one
            ' runs, so each accessor must report exactly one count. With fewer than two or
            ' more than thirty parameters no branch runs. In that case result is left as it
            ' was and resolved is not set here.
            If accessor.Has2Params Then
                ' The receiver comes from the previous step rather than from a parameter, so
                ' p0 is not counted in N. If prev or its result is Nothing, VB throws a
                ' NullReferenceException on this line before any parameter is parsed.
                Dim p0 = accessor.prev.result.Obj
                ' Parameters are parsed in order from param1 upward, and paramK must land in
                ' the K-th argument slot. If one parse throws, the later ones are never parsed
                ' and the step stays unresolved.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Arg2 is the last required slot, so two parameters is the smallest call Intersect
                ' accepts. The order of p1 and p2 does not change the overlap. For example, C3:E5
                ' with A1:D4 keeps rows 3 to 4 and columns C to D, giving C3:D4 whichever range
                ' comes first.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Excel returns Nothing when the ranges share no cell, and that value is
                ' passed to ExcelRangeType.Result unchanged. For example, A1:C3 with B2:D4
                ' gives B2:C3, B2:D4 with D4:F6 gives the single cell D4, and A1:A2 with C1:C2
                ' gives Nothing. Ranges on different worksheets make Excel raise a COM error,
                ' which is not caught here and leaves the step unresolved.
                Dim retval = p0.Intersect(p1, p2)
                ' The result is stored before the flag is set. A throw from
                ' ExcelRangeType.Result therefore never leaves a step marked resolved without
                ' a stored result.
                accessor.result = ExcelRangeType.Result(retval)
                ' The flag is set whether retval held a range or Nothing, so two ranges with no
                ' common cell still leave the step resolved. An empty overlap is carried forward
                ' through accessor.result rather than signalled by leaving resolved unset.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' Three ranges fill Arg1 to Arg3, and Arg4 to Arg30 stay omitted. For example,
                ' A1:C3, B2:D4 and C1:C9 give C2:C3: the overlap of the first two, B2:C3, is
                ' then cut down to column C.
                Dim p0 = accessor.prev.result.Obj
                ' The locals p0 to p3 are declared inside this ElseIf block. They are separate
                ' variables from the same-named locals in every other branch, and no parsed value
                ' carries over from one branch to another.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Each parse names its own numbered param, so param4 and higher are not read in
                ' this branch even if the accessor holds values there.
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' All three parses complete before Intersect runs. If the Excel call that follows
                ' throws, whatever ParseAccessorParam did for p1 to p3 has already taken place.
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Each extra range can only shrink the overlap or leave it as it is. Passing
                ' the same range twice changes nothing, so A1:C3, A1:C3 and B2:D4 still give
                ' B2:C3.
                Dim retval = p0.Intersect(p1, p2, p3)
                ' Worked example: A1:F6, C2:H9 and B4:D10. Rows 1 to 6, 2 to 9 and 4 to 10 share 4
                ' to 6, and columns A to F, C to H and B to D share C to D. So retval is C4:D6
                ' before it is wrapped on the next line.
                accessor.result = ExcelRangeType.Result(retval)
                ' This is the last write in the branch. Between here and the Return after End If,
                ' nothing changes accessor.result again.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Four ranges fill Arg1 to Arg4, and the other 26 optional slots stay omitted.
                ' For example, the whole row 1:1 with the whole column A:A gives A1, and any
                ' two further ranges that contain A1 keep it.
                Dim p0 = accessor.prev.result.Obj
                ' The receiver fetch and the parses are written out again in each branch instead
                ' of being shared. A change to how one parameter is handled therefore has to be
                ' repeated in all twenty-nine branches, from two ranges up to thirty.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' p4 is the last parse here, and param5 and above stay unread in this branch.
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Worked example: A1:D8, B2:G5, A3:Z3 and C1:C100. Rows narrow from 1 to 8, to 2
                ' to 5, and then to row 3. Columns narrow from A to D, to B to D, and then to C.
                ' So retval is the single cell C3.
                Dim retval = p0.Intersect(p1, p2, p3, p4)
                ' retval reaches ExcelRangeType.Result with no Nothing check in between. How that
                ' call treats an empty overlap decides what later steps in the chain receive.
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Five ranges fill Arg1 to Arg5, leaving 25 slots omitted. If any one of the
                ' five misses the common area of the others, the whole result is Nothing.
                Dim p0 = accessor.prev.result.Obj
                ' Together with p0, the five values parsed here are the only ones this branch
                ' takes from the accessor. Counting the parses gives the branch's N, five, which
                ' matches the Has5Params test that selected it.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Worked example: A1:E5, B2:F6, C3:G7, D4:H8 and E5:I9 each sit one row and one
                ' column further down and right. Rows share only 5 and columns only E, so retval
                ' is E5. In the six-range branch, adding F6:J10 to these five would give Nothing,
                ' since its rows start at 6.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5)
                ' Intersect is called once per execution. If that single call returns Nothing,
                ' there is no second attempt with fewer ranges, and Nothing goes to the wrapper as
                ' it is.
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six ranges fill Arg1 to Arg6, leaving 24 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' This branch matches the five-range branch except for one more Dim and one more
                ' argument at the end of the call. Every branch follows that same pattern.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Worked example: 1:10, A:F, B3:H12, C1:E20, A5:Z5 and D:D. Rows narrow to 3 to 10
                ' and then to 5. Columns narrow to A to F, then B to F, then C to E, and then D.
                ' So retval is D5, and whole rows and whole columns count like any other range.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Seven ranges fill Arg1 to Arg7, leaving 23 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' If a parsed value is something Intersect cannot take as a range, the call below
                ' raises an exception. Like the different-sheet case, it is not caught here, and
                ' resolved stays unset.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Worked example: A1:Z100, B2:Y99, C3:X98, D4:W97, E5:V96, F6:U95 and G7:T94 are
                ' nested, each inside the one before. The overlap is therefore simply the
                ' innermost range, G7:T94.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7)
                accessor.result = ExcelRangeType.Result(retval)
                ' Only this success path sets resolved. An exception from any line above skips it,
                ' and control leaves the method without reaching the Return.
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Eight ranges fill Arg1 to Arg8, leaving 22 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' p0 is fetched from accessor.prev for the eighth time in this method. Each branch
                ' reads it anew, and none of them caches it between executions.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Reading stops at param8 because Has8Params chose this branch. A ninth value
                ' would be read only by the next branch.
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Worked example: four copies of A1:D4 and four of C3:F6 give the same result as
                ' the pair alone. Rows 1 to 4 and 3 to 6 share 3 to 4, and columns A to D and C to
                ' F share C to D, so retval is C3:D4.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine ranges fill Arg1 to Arg9, leaving 21 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' The nine parses, p1 to p9, match Has9Params. Keeping those two counts equal is
                ' what makes a branch pass exactly the ranges the accessor holds.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Worked example: nine references all to B2 give B2. Changing just one of them to
                ' B3 makes retval Nothing, because B2 and B3 share no cell.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' Ten ranges fill Arg1 to Arg10, leaving 20 slots omitted. From here on, a
                ' branch with a wrong argument list is easy to miss by eye: p1 to p10 must
                ' each appear once, in order.
                Dim p0 = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' p10 closes this branch's parses and is also the final argument of the call
                ' below.
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Worked example: the whole-row ranges 1:10, 2:11, 3:12 and so on up to 10:19 all
                ' contain row 10 and no other common row. So retval is 10:10, the entire tenth
                ' row.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven ranges fill Arg1 to Arg11, leaving 19 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' Within this branch each pK reads paramK, from p1 down to p11, and the call below
                ' lists them in that same order.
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
                ' Worked example: A1:K11 together with the ten column ranges B:K, C:K, D:K and so
                ' on through K:K leaves only column K inside rows 1 to 11. So retval is K1:K11.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve ranges fill Arg1 to Arg12, leaving 18 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' This branch is reached only after Has2Params through Has11Params have each been
                ' tested and found false.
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
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen ranges fill Arg1 to Arg13, leaving 17 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' This branch itself checks no range before Excel sees it. There are only the
                ' parses and one Intersect call, with no comparison or reordering in between.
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
                ' Worked example: twelve copies of A1:A5 with one B1 give Nothing, because column
                ' A and column B share no cell.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen ranges fill Arg1 to Arg14, leaving 16 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' No parsed value is kept once the branch ends. p1 to p14 are used only as call
                ' arguments and go out of scope at the next ElseIf, so only the wrapped
                ' intersection survives on the accessor.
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
                ' Worked example: 1:14, 2:14, 3:14 and so on up to 14:14 are fourteen whole-row
                ' ranges that all end at row 14. They overlap only in row 14, so retval is 14:14.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen ranges fill Arg1 to Arg15, leaving 15 slots omitted, exactly half of
                ' what Intersect accepts.
                Dim p0 = accessor.prev.result.Obj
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
                ' Worked example: A1:O15, B1:O15, C1:O15 and so on up to O1:O15 are fifteen ranges
                ' whose left edges step from column A to column O. They share only column O, so
                ' retval is O1:O15.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen ranges fill Arg1 to Arg16, leaving 14 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' Sixteen parses run here in sequence, each a separate call to
                ' ScriptUtils.ParseAccessorParam with its own numbered param.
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
                ' Worked example: if two of the sixteen are A1:C3 and C3:E5, their only common
                ' cell is C3. retval is then C3 when the other fourteen all contain C3, and
                ' Nothing if any of them does not.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen ranges fill Arg1 to Arg17, leaving 13 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' The receiver and all seventeen values are gathered before Excel is contacted, so
                ' the single Intersect call below is the only point where Excel is involved in
                ' this branch.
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
                ' Worked example: A1:B40, A2:B40 and so on up to A17:B40 are seventeen ranges
                ' whose top rows run from 1 to 17 and which all end at row 40. They share rows 17
                ' to 40, so retval is A17:B40.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen ranges fill Arg1 to Arg18, leaving 12 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' Eighteen parses, p1 to p18, are matched by eighteen arguments in the call below,
                ' one per argument slot from Arg1 to Arg18.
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
                ' Worked example: nine copies of A1:J10 and nine of F6:O15 give F6:J10. Rows 1 to
                ' 10 and 6 to 15 share 6 to 10, and columns A to J and F to O share F to J.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen ranges fill Arg1 to Arg19, leaving 11 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' As in the smaller branches, p0 here is the object the call is made on. Only p1
                ' to p19 go into the argument list.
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
                ' Worked example: A1:S19, B2:S19, C3:S19 and so on up to S19:S19 each start one
                ' row and one column later than the one before. These nineteen ranges narrow to
                ' the single cell S19.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty ranges fill Arg1 to Arg20, leaving 10 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' A twenty-parameter accessor reaches this line only after nineteen Has tests have
                ' run, one for each smaller count.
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
                ' Worked example: twenty copies of the whole column C:C give C:C back unchanged.
                ' Replacing one of them with C5:C9 gives C5:C9, since every other range contains
                ' it.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one ranges fill Arg1 to Arg21, leaving 9 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' Twenty-one values are parsed before the call. A failure on any later param
                ' therefore discards the work already done on the earlier ones, because nothing
                ' here is stored until retval exists.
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
                ' Worked example: ten copies of A1:Z1, ten of M:M and one M1 give M1. The rows
                ' reduce to 1 and the columns to M.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two ranges fill Arg1 to Arg22, leaving 8 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' Each of the twenty-two parses is independent of the others. No parsed value
                ' feeds into the parse of the next param.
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
                ' Worked example: eleven copies of A1:H8 and eleven of H8:P16 meet only at their
                ' shared corner. Rows 1 to 8 and 8 to 16 share row 8, and columns A to H and H to
                ' P share column H, so retval is H8.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three ranges fill Arg1 to Arg23, leaving 7 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' The receiver is read here once more, and a missing previous result stops this
                ' branch before any of its twenty-three parses.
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
                ' Worked example: twenty-two copies of B2:C3 and one D4 give Nothing, because D4
                ' lies outside B2:C3. With B3 in place of D4, retval is B3.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four ranges fill Arg1 to Arg24, leaving 6 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' Twenty-four parses run in numeric order from param1 to param24 before the single
                ' Intersect call below.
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
                ' Worked example: twelve copies of A:A and twelve of 3:3 give A3, the cell where
                ' column A crosses row 3.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five ranges fill Arg1 to Arg25, leaving 5 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' This branch, like every other, ends by writing accessor.result and then
                ' accessor.resolved. Nothing else on the accessor is changed.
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
                ' Worked example: 1:25, 2:26 and so on up to 25:49 are twenty-five whole-row
                ' blocks, each one row lower than the last. They share only row 25, so retval is
                ' 25:25.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six ranges fill Arg1 to Arg26, leaving 4 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' Twenty-six parses fill p1 to p26. Their count matches both Has26Params and the
                ' number of arguments in the call below.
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
                ' Worked example: A:Z, B:Z, C:Z and so on up to Z:Z are twenty-six column ranges
                ' whose left edges step through every letter. They share only column Z, so retval
                ' is Z:Z.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven ranges fill Arg1 to Arg27, leaving 3 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' Even at twenty-seven parameters, the branch gathers every value before calling
                ' Excel. None of them is handed over to Excel early.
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
                ' Worked example: twenty-six copies of A1:D4 and one B2:C3 give B2:C3. The smaller
                ' range lies inside all the others.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight ranges fill Arg1 to Arg28, leaving 2 slots omitted.
                Dim p0 = accessor.prev.result.Obj
                ' Reaching the twenty-eight-range branch means Has2Params through Has27Params were
                ' all tested first and were false.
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
                ' Worked example: fourteen copies of C1:C10 and fourteen of A5:E5 give C5. Column
                ' C crosses row 5 there, and that cell lies within both extents.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine ranges fill Arg1 to Arg29, leaving only Arg30 omitted.
                Dim p0 = accessor.prev.result.Obj
                ' Twenty-nine parses run here, one fewer than the largest branch.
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
                ' Worked example: twenty-eight copies of A1:B2 and one B2:Z99 give B2, the only
                ' cell the two distinct ranges share.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29)
                accessor.result = ExcelRangeType.Result(retval)
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' Thirty ranges use every argument slot Intersect has. No branch exists for
                ' more, so a thirty-first parameter makes the whole chain fall through with
                ' the step unresolved.
                Dim p0 = accessor.prev.result.Obj
                ' Reaching this branch means Has2Params through Has29Params were each evaluated
                ' and were false. An accessor with thirty parameters therefore passes twenty-nine
                ' tests before any parsing begins.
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
                ' p30 fills Arg30, the last optional slot, and no param31 is read anywhere in this
                ' method.
                Dim p30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' This is the widest call Intersect accepts. Adding another range here would
                ' exceed its thirty-argument signature rather than extend the overlap.
                Dim retval = p0.Intersect(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30)
                ' The result is wrapped and stored the same way as in the two-range branch. Thirty
                ' ranges produce one result value just as two do.
                accessor.result = ExcelRangeType.Result(retval)
                ' After this line, control goes straight past End If to the Return, which hands
                ' back the value just stored.
                accessor.resolved = True
            End If

            ' This returns the value held on the accessor, not a local. When no branch ran, it
            ' is whatever earlier code left in accessor.result.
            Return accessor.result
        End Function
    End Class
End Class
