Imports cyrevan.script.common

Partial Public Class SumSqResolver
	Inherits AbstractExcelResolver
	
	Partial Public Class action_worksheetfunction_sumsq
		Inherits ElementResolverAction

		''' <summary>
		''' Runs one SUMSQ call with as many arguments as the accessor reports, from 1 to 30. Each
		''' parameter is converted before the call. The spreadsheet's total is wrapped as a numeric
		''' script value, stored on the accessor and returned.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' These three locals have no As clause, so they are Object and are shared by every
			' branch. In the 1- and 2-argument branches arg3 holds the SumSq total, not a third
			' argument. From 3 arguments on, arg3 holds the third argument, so the total goes into
			' a separate local named sum.
			Dim arg1, arg2, arg3

			' The flags are tested in rising order and only the first true one runs. If no flag
			' from 1 to 30 is true, for example with zero arguments or more than 30, no branch
			' runs and SumSq is never called.
			If accessor.Has1Params Then
				' target is typed Object, so the SumSq call on it is late-bound and is looked up
				' by name at run time. That compiles only while Option Strict is off. If the
				' object reached by the previous step has no SumSq member, the call fails at run
				' time, not at build time.
				Dim target As Object = accessor.prev.result.Obj
				' The raw parameter is kept in its own local. Only the converted value is passed
				' on to the spreadsheet.
				Dim raw1 As Object = accessor.param1
				' Parameters are converted in order, first to last, before SumSq is called. If a
				' conversion throws, the spreadsheet is never asked and the accessor is left
				' untouched.
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				' Here arg3 receives the total rather than a third argument, because only one
				' argument exists. With the single argument 3, the spreadsheet total is 9.
				arg3 = target.SumSq(arg1)

				' The total is wrapped as a numeric script value whatever Object type the
				' late-bound call returned.
				accessor.result = DoubleType.Result(arg3)
				' resolved is set only after result has been assigned. If SumSq or
				' DoubleType.Result throws, resolved keeps its earlier value and result is left as
				' it was.
				accessor.resolved = True
			ElseIf accessor.Has2Params Then
				' This branch passes exactly two arguments. Parameters beyond param2 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' Reads and conversions alternate here: param1 is read and converted before param2
				' is read. If converting param1 throws, param2 is never touched and SumSq is not
				' called. The method-level locals arg1, arg2 and arg3 start as Nothing on every
				' call, so no value from an earlier call can reach this one.
				Dim raw1 As Object = accessor.param1
				' arg1 is the method-level local that has no declared type. It takes whatever
				' Object ParseAccessorParam returns and hands it to SumSq as the first argument
				' without any further cast, so the conversion helper alone decides what the
				' spreadsheet receives.
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				' raw2 is declared inside this ElseIf block, so its scope ends at the next ElseIf.
				' Each later branch can declare its own raw2 without a name clash, and the
				' unconverted value cannot be read outside this branch.
				Dim raw2 As Object = accessor.param2
				' arg2 is assigned only in branches with two or more arguments. The one-argument
				' branch never writes it. That is harmless, because that branch never passes arg2
				' to SumSq.
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				' arg3 again takes the total, since no third argument exists in this branch. For
				' the arguments 3 and 4 the total is 25 (9 + 16), and for -3 and 4 it is also 25,
				' because squaring drops the sign.
				arg3 = target.SumSq(arg1, arg2)

				' The total arrives in arg3 as an Object. For the duplicate arguments 2 and 2 the
				' total is 8: each occurrence is squared and counted on its own, so 4 + 4.
				' DoubleType.Result receives that 8 whatever numeric type the late-bound call
				' returned.
				accessor.result = DoubleType.Result(arg3)
				' This method only ever writes True to resolved, on every matched path, and no
				' line here sets it back to False. A total of 0, for example from the arguments 0
				' and 0, still marks the accessor resolved, so a zero sum is treated as a real
				' result.
				accessor.resolved = True
			ElseIf accessor.Has3Params Then
				' Exactly three arguments. From this branch on, the total lives in sum, not in
				' arg3.
				Dim target As Object = accessor.prev.result.Obj
				' The flags are tested in rising order. An accessor that reported both Has3Params
				' and a higher flag would stop in this branch. In that case only param1 to param3
				' would be converted and passed, and the higher slots would be left out of the
				' total.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				' param3 is read only after param1 and param2 have both been converted. If
				' converting param2 throws, this read never happens and raw3 is never created.
				Dim raw3 As Object = accessor.param3
				' Here arg3 is assigned before SumSq runs, so the call sees the converted third
				' parameter. In the one- and two-argument branches, arg3 is written only after
				' SumSq returns, as its result.
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				' From here on arg3 is the third argument, so the total cannot go back into arg3
				' without losing it. For the arguments 1, 2 and 3 the total is 14 (1 + 4 + 9).
				Dim sum As Object = target.SumSq(arg1, arg2, arg3)

				' sum is typed As Object, so it holds whatever type the late-bound SumSq returned,
				' and DoubleType.Result is handed that Object unchanged. With the arguments 2, 3
				' and 6 the total is 49 (4 + 9 + 36).
				accessor.result = DoubleType.Result(sum)
				' As in every branch, this line comes after result is stored. If DoubleType.Result
				' throws, this line is skipped, so this call never sets resolved without first
				' storing its own total.
				accessor.resolved = True
			ElseIf accessor.Has4Params Then
				' Exactly four arguments. From arg4 onward each argument is declared inside its
				' branch, so those locals exist only here.
				Dim target As Object = accessor.prev.result.Obj
				' From this branch on, the first three arguments still go through the shared arg1
				' to arg3 locals, while arg4 and above are new locals of this block. Both kinds
				' are Object, so SumSq receives them in the same way.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				' param4 is the first slot that the three-argument branch never reads. It is read
				' here only because Has4Params matched and no lower flag came first.
				Dim raw4 As Object = accessor.param4
				' arg4 is declared and assigned in one statement. If ParseAccessorParam throws for
				' param4, arg1 to arg3 already hold converted values, but SumSq is not reached and
				' nothing is stored on the accessor.
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				' For the arguments 1 to 4 the total is 30 (1 + 4 + 9 + 16).
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4)

				' For the arguments 4, 3, 2 and 1 the total is still 30, as for 1 to 4, because a
				' sum of squares does not depend on order. Conversion still runs from param1
				' upward, so the order only matters if a conversion throws.
				accessor.result = DoubleType.Result(sum)
				' Setting resolved inside each branch, rather than once after End If, is what
				' keeps a call with no matching flag from marking the accessor resolved.
				accessor.resolved = True
			ElseIf accessor.Has5Params Then
				' Exactly five arguments. Parameters beyond param5 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' target was read on the line before this one. If accessor.prev or its result is
				' Nothing, the branch fails there, before param1 is read. Past that point, param1
				' to param5 are read and converted strictly in order.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				' param5 is the last slot this branch reads. If the accessor held a value in
				' param6 but reported Has5Params, that sixth value would be ignored and left out
				' of the total.
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				' For the arguments 1 to 5 the total is 55.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5)

				' For the arguments 0, 0, 0, 0 and 5 the total is 25. The zeros add nothing, but
				' each still fills an argument position. So the branch chosen depends on the
				' reported count, not on how many values are non-zero.
				accessor.result = DoubleType.Result(sum)
				' When this line runs, accessor.result already holds the five-argument total. The
				' Return at the end of the method reads that same property back.
				accessor.resolved = True
			ElseIf accessor.Has6Params Then
				' Exactly six arguments are converted and passed, in parameter order.
				Dim target As Object = accessor.prev.result.Obj
				' Six ParseAccessorParam calls run here, one per slot. If the call for param4
				' throws, arg1 to arg3 are converted, arg4 is never assigned, and param5 and
				' param6 are never read.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				' arg6 is the last converted value and becomes the sixth and final SumSq argument.
				' Each argK goes into position K of the call.
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				' For the arguments 1 to 6 the total is 91.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6)

				' With all six arguments equal to 2 the total is 24, six squares of 4. result is
				' replaced here even if it already held a total from an earlier call on the same
				' accessor.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has7Params Then
				' Exactly seven arguments. Parameters beyond param7 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' In this branch rawK and argK always share an index: param1 feeds raw1 and arg1,
				' and so on up to param7, which feeds raw7 and arg7. argK is passed as the K-th
				' argument to SumSq.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				' arg7 is the last value converted before the call. At this point all seven
				' converted values are held in locals, and none has been sent to the spreadsheet
				' yet.
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				' For the arguments 1 to 7 the total is 140.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7)

				' For the arguments 1, -2, 3, -4, 5, -6 and 7 the total is 140, the same as for 1
				' to 7, because squaring drops each sign.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has8Params Then
				' Exactly eight arguments are converted and passed, in parameter order.
				Dim target As Object = accessor.prev.result.Obj
				' The raw locals are declared with Dim inside this ElseIf block, so they go out of
				' scope at the next ElseIf. Only the converted values in arg1 to arg8 are passed
				' on.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				' arg8 completes the eight converted values. If its conversion throws, seven
				' ParseAccessorParam calls have already run, but no total is stored and resolved
				' is not changed.
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				' For the arguments 1 to 8 the total is 204.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8)

				' For eight arguments of 0.5 each the total is 2, eight squares of 0.25. The value
				' passed to DoubleType.Result need not be a whole number.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has9Params Then
				' Exactly nine arguments. Parameters beyond param9 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' The nine slots are read one at a time, each followed at once by its conversion.
				' A throw at slot K therefore leaves every slot above K unread. For example, a
				' failure at param6 means param7 to param9 are never touched.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				' For the arguments 1 to 9 the total is 285.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9)

				' For nine arguments of 1 each the total is 9, one for each argument. The count of
				' arguments, not their size, is what selected this branch.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has10Params Then
				' Exactly ten arguments are converted and passed, in parameter order.
				Dim target As Object = accessor.prev.result.Obj
				' With ten arguments this branch makes ten ParseAccessorParam calls and one SumSq
				' call. accessor.prev.result.Obj is read once, before any parameter.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				' arg10 is the last value converted in this branch. The nine conversions before it
				' have already finished, in order from param1.
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				' For the arguments 1 to 10 the total is 385.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10)

				' For ten arguments of 3 each the total is 90 (10 × 9). The value stored here is
				' what the Return after End If reads back.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has11Params Then
				' Exactly eleven arguments. Parameters beyond param11 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' This branch reads param1 to param11 and nothing more. param12 and higher are not
				' read, even if the accessor holds values in them.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				' After this line, eleven converted values are ready. arg1 to arg3 are the shared
				' method-level locals, and arg4 to arg11 exist only inside this block.
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				' For the arguments 1 to 11 the total is 506.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11)

				' For the arguments 10 and 1, followed by nine zeros, the total is 101 (100 + 1).
				' The nine zeros contribute nothing but are still passed, so the call has eleven
				' arguments.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has12Params Then
				' Exactly twelve arguments are converted and passed, in parameter order.
				Dim target As Object = accessor.prev.result.Obj
				' The twelve-argument branch follows the same read-then-convert pattern as every
				' other branch. A maintainer changing how one parameter is converted must change
				' all thirty branches, because each repeats the ParseAccessorParam call on its
				' own.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				' param12 goes through the same ParseAccessorParam call as param1, so every
				' position is converted in the same way no matter where it falls.
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				' For the arguments 1 to 12 the total is 650.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12)

				' With all twelve arguments equal to 2 the total is 48 (12 × 4). DoubleType.Result
				' receives that total as an Object, through sum.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has13Params Then
				' Exactly thirteen arguments. Parameters beyond param13 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' Thirteen slots are read. As in the smaller branches, a conversion failure
				' partway through, for example at param13, means SumSq is never called, even
				' though twelve values were already converted.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				' arg13 is the last block-local argument in this branch. The three shared locals,
				' arg1 to arg3, together with arg4 to arg13, make the thirteen values passed to
				' the call.
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				' For the arguments 1 to 13 the total is 819.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13)

				' For the arguments 1 to 12 followed by 0, the total is 650, the same as the
				' twelve-argument total for 1 to 12. The extra zero adds no square, though the
				' call still counts thirteen arguments.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has14Params Then
				' Exactly fourteen arguments are converted and passed, in parameter order.
				Dim target As Object = accessor.prev.result.Obj
				' Fourteen raw locals are created here, each used only once, as the input to its
				' own conversion. None is read again after its ParseAccessorParam call.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				' Once arg14 is assigned, the branch holds all fourteen converted values and moves
				' straight on to the single SumSq call.
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				' For the arguments 1 to 14 the total is 1015.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14)

				' For the arguments 1 to 7, each given twice, the total is 280, twice the
				' seven-argument total of 140. Duplicates are squared and added once for each
				' occurrence.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has15Params Then
				' Exactly fifteen arguments. Parameters beyond param15 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' The fifteen-argument branch is reached only when Has1Params to Has14Params were
				' all False for this accessor, because an earlier true flag would have run its own
				' branch instead.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				' arg15 is passed last and lands in the fifteenth position of the call. Squaring
				' does not depend on position, but the mapping from param15 to that position is
				' fixed.
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				' For the arguments 1 to 15 the total is 1240.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15)

				' For fifteen arguments of -1 each the total is 15. Every negative value squares
				' to a positive 1, so the total cannot be negative for real-number inputs.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has16Params Then
				' Exactly sixteen arguments are converted and passed, in parameter order.
				Dim target As Object = accessor.prev.result.Obj
				' Sixteen parameters are read in order. If the property read of any paramK throws,
				' instead of its conversion, the effect is the same: later slots stay unread and
				' the accessor is not changed.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				' arg16 is converted last. The values in arg1 to arg16 are used only for the SumSq
				' call below and are dropped when the branch ends.
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				' For the arguments 1 to 16 the total is 1496.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16)

				' For sixteen arguments of 0.25 each the total is 1, sixteen squares of 0.0625.
				' Fractional totals are stored through DoubleType.Result in the same way as whole
				' ones.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has17Params Then
				' Exactly seventeen arguments. Parameters beyond param17 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' This branch reads param1 to param17. An accessor reporting seventeen parameters
				' but holding fewer filled slots would still have all seventeen slots read and
				' converted here.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				' arg17 completes the list for this call. Seventeen conversions have now run in
				' order, one for each slot the branch reads.
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				' For the arguments 1 to 17 the total is 1785.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17)

				' For the arguments 1 to 16 followed by 0, the total is 1496, matching the
				' sixteen-argument total for 1 to 16. The trailing zero only fills a position.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has18Params Then
				' Exactly eighteen arguments are converted and passed, in parameter order.
				Dim target As Object = accessor.prev.result.Obj
				' Eighteen slots are converted before anything is sent to the spreadsheet. If the
				' last conversion fails, the seventeen earlier conversions have run, but the
				' accessor is left untouched.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				' arg18 is the final converted value. After it, control goes directly to the SumSq
				' call with all eighteen values.
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				' For the arguments 1 to 18 the total is 2109.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18)

				' With eighteen arguments of 2 each the total is 72 (18 × 4). The total grows with
				' the count even when every value is the same.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has19Params Then
				' Exactly nineteen arguments. Parameters beyond param19 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' The nineteen-argument branch repeats the same fixed order as every other branch:
				' target first, then each parameter read and converted, then SumSq, then result,
				' then resolved.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				Dim raw19 As Object = accessor.param19
				' arg19 is the last converted value and is passed as the nineteenth argument. No
				' slot above param19 is read here.
				Dim arg19 As Object = ScriptUtils.ParseAccessorParam(raw19)
				' For the arguments 1 to 19 the total is 2470.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19)

				' For nineteen arguments where only the first is 19 and the rest are 0, the total
				' is 361 (19 × 19). Only non-zero values add to the sum.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has20Params Then
				' Exactly twenty arguments are converted and passed, in parameter order.
				Dim target As Object = accessor.prev.result.Obj
				' Twenty parameters are read here. Each paramK property is read exactly once per
				' call, into rawK, so a property that computes its value runs once for each slot.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				Dim raw19 As Object = accessor.param19
				Dim arg19 As Object = ScriptUtils.ParseAccessorParam(raw19)
				Dim raw20 As Object = accessor.param20
				' arg20 is assigned last. The twenty converted values are then passed together in
				' a single late-bound call.
				Dim arg20 As Object = ScriptUtils.ParseAccessorParam(raw20)
				' For the arguments 1 to 20 the total is 2870.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20)

				' For twenty arguments of 0.1 each the total is 0.2, since each square is 0.01.
				' Depending on the number type the spreadsheet returns, the stored value may
				' differ slightly in its last digits.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has21Params Then
				' Exactly twenty-one arguments. Parameters beyond param21 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' Twenty-one slots are read. The branch is chosen only by Has21Params being the
				' first true flag, not by checking which slots hold values.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				Dim raw19 As Object = accessor.param19
				Dim arg19 As Object = ScriptUtils.ParseAccessorParam(raw19)
				Dim raw20 As Object = accessor.param20
				Dim arg20 As Object = ScriptUtils.ParseAccessorParam(raw20)
				Dim raw21 As Object = accessor.param21
				' arg21 is the final conversion before the call. The block-local arguments arg4 to
				' arg21 exist only inside this ElseIf.
				Dim arg21 As Object = ScriptUtils.ParseAccessorParam(raw21)
				' For the arguments 1 to 21 the total is 3311.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21)

				' For the arguments 1 to 20 followed by 0, the total is 2870, the same as the
				' twenty-argument total. The extra zero fills the twenty-first position.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has22Params Then
				' Exactly twenty-two arguments are converted and passed, in parameter order.
				Dim target As Object = accessor.prev.result.Obj
				' The twenty-two-argument branch makes twenty-two conversions and one late-bound
				' call. As in every branch, accessor.prev.result.Obj is read before the first
				' conversion.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				Dim raw19 As Object = accessor.param19
				Dim arg19 As Object = ScriptUtils.ParseAccessorParam(raw19)
				Dim raw20 As Object = accessor.param20
				Dim arg20 As Object = ScriptUtils.ParseAccessorParam(raw20)
				Dim raw21 As Object = accessor.param21
				Dim arg21 As Object = ScriptUtils.ParseAccessorParam(raw21)
				Dim raw22 As Object = accessor.param22
				' arg22 is the last converted value. A throw here leaves arg1 to arg21 converted,
				' but SumSq is not called and result keeps its earlier value.
				Dim arg22 As Object = ScriptUtils.ParseAccessorParam(raw22)
				' For the arguments 1 to 22 the total is 3795.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22)

				' For twenty-two arguments of 1 each the total is 22. A list of ones gives back
				' the number of arguments, which is a quick check that every slot was passed.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has23Params Then
				' Exactly twenty-three arguments. Parameters beyond param23 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' This branch reads param1 to param23. param24 and higher are not read, even if
				' they hold values.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				Dim raw19 As Object = accessor.param19
				Dim arg19 As Object = ScriptUtils.ParseAccessorParam(raw19)
				Dim raw20 As Object = accessor.param20
				Dim arg20 As Object = ScriptUtils.ParseAccessorParam(raw20)
				Dim raw21 As Object = accessor.param21
				Dim arg21 As Object = ScriptUtils.ParseAccessorParam(raw21)
				Dim raw22 As Object = accessor.param22
				Dim arg22 As Object = ScriptUtils.ParseAccessorParam(raw22)
				Dim raw23 As Object = accessor.param23
				' arg23 completes the list. All twenty-three values are now converted, in slot
				' order, and ready for the single SumSq call.
				Dim arg23 As Object = ScriptUtils.ParseAccessorParam(raw23)
				' For the arguments 1 to 23 the total is 4324.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23)

				' For the arguments 1 to 22 followed by 0, the total is 3795, matching the
				' twenty-two-argument total. The zero adds nothing to the sum.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has24Params Then
				' Exactly twenty-four arguments are converted and passed, in parameter order.
				Dim target As Object = accessor.prev.result.Obj
				' Twenty-four parameters are converted here, one at a time. The raw locals exist
				' only in this block and are dropped once the branch ends.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				Dim raw19 As Object = accessor.param19
				Dim arg19 As Object = ScriptUtils.ParseAccessorParam(raw19)
				Dim raw20 As Object = accessor.param20
				Dim arg20 As Object = ScriptUtils.ParseAccessorParam(raw20)
				Dim raw21 As Object = accessor.param21
				Dim arg21 As Object = ScriptUtils.ParseAccessorParam(raw21)
				Dim raw22 As Object = accessor.param22
				Dim arg22 As Object = ScriptUtils.ParseAccessorParam(raw22)
				Dim raw23 As Object = accessor.param23
				Dim arg23 As Object = ScriptUtils.ParseAccessorParam(raw23)
				Dim raw24 As Object = accessor.param24
				' arg24 is the last value converted before the call. A throw in its conversion
				' means no total is stored and resolved keeps its earlier value.
				Dim arg24 As Object = ScriptUtils.ParseAccessorParam(raw24)
				' For the arguments 1 to 24 the total is 4900.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24)

				' With twenty-four arguments of 2 each the total is 96 (24 × 4). That total is
				' wrapped and stored in place of any earlier result.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has25Params Then
				' Exactly twenty-five arguments. Parameters beyond param25 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' The twenty-five-argument branch is reached only when every lower flag, from
				' Has1Params to Has24Params, was False for this accessor.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				Dim raw19 As Object = accessor.param19
				Dim arg19 As Object = ScriptUtils.ParseAccessorParam(raw19)
				Dim raw20 As Object = accessor.param20
				Dim arg20 As Object = ScriptUtils.ParseAccessorParam(raw20)
				Dim raw21 As Object = accessor.param21
				Dim arg21 As Object = ScriptUtils.ParseAccessorParam(raw21)
				Dim raw22 As Object = accessor.param22
				Dim arg22 As Object = ScriptUtils.ParseAccessorParam(raw22)
				Dim raw23 As Object = accessor.param23
				Dim arg23 As Object = ScriptUtils.ParseAccessorParam(raw23)
				Dim raw24 As Object = accessor.param24
				Dim arg24 As Object = ScriptUtils.ParseAccessorParam(raw24)
				Dim raw25 As Object = accessor.param25
				' arg25 is passed as the twenty-fifth argument. Each position K of the call
				' receives the converted value of paramK.
				Dim arg25 As Object = ScriptUtils.ParseAccessorParam(raw25)
				' For the arguments 1 to 25 the total is 5525.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24, arg25)

				' For the arguments 1 to 24 followed by 0, the total is 4900, matching the
				' twenty-four-argument total. Only the count of arguments differs.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has26Params Then
				' Exactly twenty-six arguments are converted and passed, in parameter order.
				Dim target As Object = accessor.prev.result.Obj
				' Twenty-six slots are read and converted in order. As in the smaller branches, a
				' failure at any slot stops the branch before SumSq, and the accessor is not
				' changed.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				Dim raw19 As Object = accessor.param19
				Dim arg19 As Object = ScriptUtils.ParseAccessorParam(raw19)
				Dim raw20 As Object = accessor.param20
				Dim arg20 As Object = ScriptUtils.ParseAccessorParam(raw20)
				Dim raw21 As Object = accessor.param21
				Dim arg21 As Object = ScriptUtils.ParseAccessorParam(raw21)
				Dim raw22 As Object = accessor.param22
				Dim arg22 As Object = ScriptUtils.ParseAccessorParam(raw22)
				Dim raw23 As Object = accessor.param23
				Dim arg23 As Object = ScriptUtils.ParseAccessorParam(raw23)
				Dim raw24 As Object = accessor.param24
				Dim arg24 As Object = ScriptUtils.ParseAccessorParam(raw24)
				Dim raw25 As Object = accessor.param25
				Dim arg25 As Object = ScriptUtils.ParseAccessorParam(raw25)
				Dim raw26 As Object = accessor.param26
				' arg26 is the final converted value in this branch. The call below receives
				' exactly twenty-six arguments.
				Dim arg26 As Object = ScriptUtils.ParseAccessorParam(raw26)
				' For the arguments 1 to 26 the total is 6201.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24, arg25, arg26)

				' For twenty-six arguments of -2 each the total is 104 (26 × 4). The signs
				' disappear when each value is squared.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has27Params Then
				' Exactly twenty-seven arguments. Parameters beyond param27 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' This branch reads param1 to param27. param28 and higher are not read, even if
				' they hold values.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				Dim raw19 As Object = accessor.param19
				Dim arg19 As Object = ScriptUtils.ParseAccessorParam(raw19)
				Dim raw20 As Object = accessor.param20
				Dim arg20 As Object = ScriptUtils.ParseAccessorParam(raw20)
				Dim raw21 As Object = accessor.param21
				Dim arg21 As Object = ScriptUtils.ParseAccessorParam(raw21)
				Dim raw22 As Object = accessor.param22
				Dim arg22 As Object = ScriptUtils.ParseAccessorParam(raw22)
				Dim raw23 As Object = accessor.param23
				Dim arg23 As Object = ScriptUtils.ParseAccessorParam(raw23)
				Dim raw24 As Object = accessor.param24
				Dim arg24 As Object = ScriptUtils.ParseAccessorParam(raw24)
				Dim raw25 As Object = accessor.param25
				Dim arg25 As Object = ScriptUtils.ParseAccessorParam(raw25)
				Dim raw26 As Object = accessor.param26
				Dim arg26 As Object = ScriptUtils.ParseAccessorParam(raw26)
				Dim raw27 As Object = accessor.param27
				' arg27 is the last conversion. The block-local arg4 to arg27, together with the
				' shared arg1 to arg3, make up the twenty-seven values passed.
				Dim arg27 As Object = ScriptUtils.ParseAccessorParam(raw27)
				' For the arguments 1 to 27 the total is 6930.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24, arg25, arg26, arg27)

				' For the arguments 1 to 26 followed by 0, the total is 6201, matching the
				' twenty-six-argument total. The zero only fills a position.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has28Params Then
				' Exactly twenty-eight arguments are converted and passed, in parameter order.
				Dim target As Object = accessor.prev.result.Obj
				' Twenty-eight parameters are read here. Each is read once, converted once, and
				' passed once. No slot is read twice.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				Dim raw19 As Object = accessor.param19
				Dim arg19 As Object = ScriptUtils.ParseAccessorParam(raw19)
				Dim raw20 As Object = accessor.param20
				Dim arg20 As Object = ScriptUtils.ParseAccessorParam(raw20)
				Dim raw21 As Object = accessor.param21
				Dim arg21 As Object = ScriptUtils.ParseAccessorParam(raw21)
				Dim raw22 As Object = accessor.param22
				Dim arg22 As Object = ScriptUtils.ParseAccessorParam(raw22)
				Dim raw23 As Object = accessor.param23
				Dim arg23 As Object = ScriptUtils.ParseAccessorParam(raw23)
				Dim raw24 As Object = accessor.param24
				Dim arg24 As Object = ScriptUtils.ParseAccessorParam(raw24)
				Dim raw25 As Object = accessor.param25
				Dim arg25 As Object = ScriptUtils.ParseAccessorParam(raw25)
				Dim raw26 As Object = accessor.param26
				Dim arg26 As Object = ScriptUtils.ParseAccessorParam(raw26)
				Dim raw27 As Object = accessor.param27
				Dim arg27 As Object = ScriptUtils.ParseAccessorParam(raw27)
				Dim raw28 As Object = accessor.param28
				' arg28 is the last converted value. A throw here leaves twenty-seven conversions
				' done, but no SumSq call is made.
				Dim arg28 As Object = ScriptUtils.ParseAccessorParam(raw28)
				' For the arguments 1 to 28 the total is 7714.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24, arg25, arg26, arg27, arg28)

				' For twenty-eight arguments of 1 each the total is 28. The wrapped total is
				' stored and then returned by the Return after End If.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has29Params Then
				' Exactly twenty-nine arguments. Parameters beyond param29 are not read.
				Dim target As Object = accessor.prev.result.Obj
				' The twenty-nine-argument branch keeps the fixed order: target, then param1 to
				' param29 each read and converted, then the call, then result and resolved.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				Dim raw19 As Object = accessor.param19
				Dim arg19 As Object = ScriptUtils.ParseAccessorParam(raw19)
				Dim raw20 As Object = accessor.param20
				Dim arg20 As Object = ScriptUtils.ParseAccessorParam(raw20)
				Dim raw21 As Object = accessor.param21
				Dim arg21 As Object = ScriptUtils.ParseAccessorParam(raw21)
				Dim raw22 As Object = accessor.param22
				Dim arg22 As Object = ScriptUtils.ParseAccessorParam(raw22)
				Dim raw23 As Object = accessor.param23
				Dim arg23 As Object = ScriptUtils.ParseAccessorParam(raw23)
				Dim raw24 As Object = accessor.param24
				Dim arg24 As Object = ScriptUtils.ParseAccessorParam(raw24)
				Dim raw25 As Object = accessor.param25
				Dim arg25 As Object = ScriptUtils.ParseAccessorParam(raw25)
				Dim raw26 As Object = accessor.param26
				Dim arg26 As Object = ScriptUtils.ParseAccessorParam(raw26)
				Dim raw27 As Object = accessor.param27
				Dim arg27 As Object = ScriptUtils.ParseAccessorParam(raw27)
				Dim raw28 As Object = accessor.param28
				Dim arg28 As Object = ScriptUtils.ParseAccessorParam(raw28)
				Dim raw29 As Object = accessor.param29
				' arg29 completes the list one short of the largest branch. Only Has30Params is
				' tested after this branch.
				Dim arg29 As Object = ScriptUtils.ParseAccessorParam(raw29)
				' For the arguments 1 to 29 the total is 8555.
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24, arg25, arg26, arg27, arg28, arg29)

				' For the arguments 1 to 28 followed by 0, the total is 7714, matching the
				' twenty-eight-argument total. The zero adds no square.
				accessor.result = DoubleType.Result(sum)
				accessor.resolved = True
			ElseIf accessor.Has30Params Then
				' This is the largest branch. With 30 arguments every parameter slot is read. Any
				' count above 30 matches no flag and leaves the accessor unresolved.
				Dim target As Object = accessor.prev.result.Obj
				' The full set of thirty slots is read here, from param1 to param30, each
				' converted before the next is read.
				Dim raw1 As Object = accessor.param1
				arg1 = ScriptUtils.ParseAccessorParam(raw1)
				Dim raw2 As Object = accessor.param2
				arg2 = ScriptUtils.ParseAccessorParam(raw2)
				Dim raw3 As Object = accessor.param3
				arg3 = ScriptUtils.ParseAccessorParam(raw3)
				Dim raw4 As Object = accessor.param4
				Dim arg4 As Object = ScriptUtils.ParseAccessorParam(raw4)
				Dim raw5 As Object = accessor.param5
				Dim arg5 As Object = ScriptUtils.ParseAccessorParam(raw5)
				Dim raw6 As Object = accessor.param6
				Dim arg6 As Object = ScriptUtils.ParseAccessorParam(raw6)
				Dim raw7 As Object = accessor.param7
				Dim arg7 As Object = ScriptUtils.ParseAccessorParam(raw7)
				Dim raw8 As Object = accessor.param8
				Dim arg8 As Object = ScriptUtils.ParseAccessorParam(raw8)
				Dim raw9 As Object = accessor.param9
				Dim arg9 As Object = ScriptUtils.ParseAccessorParam(raw9)
				Dim raw10 As Object = accessor.param10
				Dim arg10 As Object = ScriptUtils.ParseAccessorParam(raw10)
				Dim raw11 As Object = accessor.param11
				Dim arg11 As Object = ScriptUtils.ParseAccessorParam(raw11)
				Dim raw12 As Object = accessor.param12
				Dim arg12 As Object = ScriptUtils.ParseAccessorParam(raw12)
				Dim raw13 As Object = accessor.param13
				Dim arg13 As Object = ScriptUtils.ParseAccessorParam(raw13)
				Dim raw14 As Object = accessor.param14
				Dim arg14 As Object = ScriptUtils.ParseAccessorParam(raw14)
				Dim raw15 As Object = accessor.param15
				Dim arg15 As Object = ScriptUtils.ParseAccessorParam(raw15)
				Dim raw16 As Object = accessor.param16
				Dim arg16 As Object = ScriptUtils.ParseAccessorParam(raw16)
				Dim raw17 As Object = accessor.param17
				Dim arg17 As Object = ScriptUtils.ParseAccessorParam(raw17)
				Dim raw18 As Object = accessor.param18
				Dim arg18 As Object = ScriptUtils.ParseAccessorParam(raw18)
				Dim raw19 As Object = accessor.param19
				Dim arg19 As Object = ScriptUtils.ParseAccessorParam(raw19)
				Dim raw20 As Object = accessor.param20
				Dim arg20 As Object = ScriptUtils.ParseAccessorParam(raw20)
				Dim raw21 As Object = accessor.param21
				Dim arg21 As Object = ScriptUtils.ParseAccessorParam(raw21)
				Dim raw22 As Object = accessor.param22
				Dim arg22 As Object = ScriptUtils.ParseAccessorParam(raw22)
				Dim raw23 As Object = accessor.param23
				Dim arg23 As Object = ScriptUtils.ParseAccessorParam(raw23)
				Dim raw24 As Object = accessor.param24
				Dim arg24 As Object = ScriptUtils.ParseAccessorParam(raw24)
				Dim raw25 As Object = accessor.param25
				Dim arg25 As Object = ScriptUtils.ParseAccessorParam(raw25)
				Dim raw26 As Object = accessor.param26
				Dim arg26 As Object = ScriptUtils.ParseAccessorParam(raw26)
				Dim raw27 As Object = accessor.param27
				Dim arg27 As Object = ScriptUtils.ParseAccessorParam(raw27)
				Dim raw28 As Object = accessor.param28
				Dim arg28 As Object = ScriptUtils.ParseAccessorParam(raw28)
				Dim raw29 As Object = accessor.param29
				Dim arg29 As Object = ScriptUtils.ParseAccessorParam(raw29)
				Dim raw30 As Object = accessor.param30
				' arg30 is the last value converted by any branch. No parameter slot above param30
				' is read anywhere in this method.
				Dim arg30 As Object = ScriptUtils.ParseAccessorParam(raw30)
				' For the arguments 1 to 30 the total is 9455 (30 × 31 × 61 / 6).
				Dim sum As Object = target.SumSq(arg1, arg2, arg3, arg4, arg5, arg6, arg7, arg8, arg9, arg10, arg11, arg12, arg13, arg14, arg15, arg16, arg17, arg18, arg19, arg20, arg21, arg22, arg23, arg24, arg25, arg26, arg27, arg28, arg29, arg30)

				' For thirty arguments of 2 each the total is 120 (30 × 4). As in every other
				' branch, it is wrapped by DoubleType.Result before being stored.
				accessor.result = DoubleType.Result(sum)
				' This is the last place in the method that writes resolved. After End If, the
				' method only returns accessor.result.
				accessor.resolved = True
			End If
			' This returns whatever accessor.result holds. When no HasNParams flag matched, that
			' is the value it had before this call, and resolved is not changed.
			Return accessor.result
		End Function
	End Class
	
End Class
