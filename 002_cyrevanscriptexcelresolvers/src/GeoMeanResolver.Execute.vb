Imports cyrevan.script.common

Partial Public Class GeoMeanResolver
	Inherits AbstractExcelResolver

	Partial Public Class action_worksheetfunction_geomean
		Inherits ElementResolverAction

		''' <summary>
		''' Runs exactly one branch, chosen by argument count. The tests run in order from 1 to
		''' 30 and the first true one wins. Each count needs its own call, because a late-bound
		''' call passes the fixed argument list written at the call site. Supporting another
		''' count therefore needs a new ElseIf with its own call.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' worksheet.geomean(<p1>)
			' -----------------------------------
			If accessor.Has1Params Then
				' The target is the result of the previous element, so that element must be
				' resolved first. If prev or its result is Nothing, this line throws before
				' any argument is parsed.
				Dim obj = accessor.prev.result.Obj
				' Arguments are parsed in order from param1 upward, all before GeoMean runs.
				' If one parse throws, the later ones are not parsed and GeoMean is never
				' called. Keeping each value as Object leaves the choice of matching GeoMean
				' parameters to run time.
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				' obj is typed Object, so GeoMean is bound late, at run time, against the
				' object taken from the previous element. If that object has no GeoMean member
				' that accepts this many arguments, the call throws here and neither result
				' nor resolved is touched.
				Dim result = obj.GeoMean(p1)
				' DoubleType.Result wraps what GeoMean returned. The same wrapped value is
				' what Execute returns at the end.
				accessor.result = DoubleType.Result(result)
				' This is set only after the result is stored. A throw from a parse, from the
				' GeoMean call or from DoubleType.Result leaves the accessor unresolved.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>)
				' -----------------------------------
			ElseIf accessor.Has2Params Then
				' Same steps as the one-argument branch. Only the number of parsed parameters
				' passed to GeoMean changes.
				Dim obj = accessor.prev.result.Obj
				' Two tests have run to get here: Has1Params was false and Has2Params was true.
				' The obj above is read before this parse, so a missing previous result stops the
				' branch before param1 is touched.
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				' param2 is read only after param1 parsed without error. If this second parse
				' throws, the p1 value already made is dropped with the block, and nothing on the
				' accessor changes.
				Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				' Two values give the square root of their product; for example, 2 and 8 give
				' the square root of 16, which is 4.
				Dim result = obj.GeoMean(p1, p2)
				' The wrapped value overwrites whatever accessor.result held from earlier, and on
				' this path it is exactly what the Return at the end hands back.
				accessor.result = DoubleType.Result(result)
				' Once this branch finishes, the 28 remaining tests, Has3Params through
				' Has30Params, are skipped and control goes straight to the Return.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>)
				' -----------------------------------
			ElseIf accessor.Has3Params Then
				' Three tests have run by now. This obj is a new local scoped to this ElseIf
				' block, so it shares nothing with the obj declared in branch one or two; each
				' branch reads the previous element for itself.
				Dim obj = accessor.prev.result.Obj
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				' Three parse calls run here, one per argument, in order. A throw at param2 would
				' leave p1 parsed and param3 never read.
				Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				' Three values give the cube root of their product; for example, 1, 3 and 9
				' give the cube root of 27, which is 3.
				Dim result = obj.GeoMean(p1, p2, p3)
				' The third value takes the same path as the first two: parsed, passed by position
				' to GeoMean, and its effect reaches the accessor only through this wrapped
				' result.
				accessor.result = DoubleType.Result(result)
				' With the flag set, the 27 tests from Has4Params through Has30Params are never
				' evaluated in this call.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>)
				' -----------------------------------
			ElseIf accessor.Has4Params Then
				' Reaching this point means Has1Params, Has2Params and Has3Params were all false,
				' so four count tests have been evaluated.
				Dim obj = accessor.prev.result.Obj
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				' p4 is the last value this branch needs; param5 and later are not read here even
				' if the accessor holds them.
				Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
				' Late binding picks a GeoMean that can take four arguments: one with four
				' parameters, one with more whose extra ones are Optional, or one with a
				' ParamArray. If none fits, the call throws before result exists.
				Dim result = obj.GeoMean(p1, p2, p3, p4)
				accessor.result = DoubleType.Result(result)
				' Execute catches nothing, so a throw anywhere in this branch, including the
				' wrapping above, propagates to its caller with resolved unchanged.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>)
				' -----------------------------------
			ElseIf accessor.Has5Params Then
				' Five tests are evaluated to reach this branch. When the script passes five
				' arguments, Has5Params is the first test that comes out true.
				Dim obj = accessor.prev.result.Obj
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
				' Five ParseAccessorParam calls run in this branch. If param3 throws, p1 and p2
				' are already parsed, and param4 and param5 are never read.
				Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
				' Arguments are passed by position in the order parsed, so the first script
				' argument fills GeoMean's first parameter position and the fifth fills the fifth.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5)
				accessor.result = DoubleType.Result(result)
				' After this, the 25 tests that follow stay unevaluated.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>)
				' -----------------------------------
			ElseIf accessor.Has6Params Then
				' Six count tests have been evaluated by this point; the obj here is again fetched
				' fresh from the previous element's result.
				Dim obj = accessor.prev.result.Obj
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
				' With p6 parsed, all six values exist as separate locals; none of them is stored
				' on the accessor, so they are gone once the branch ends.
				Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
				' Because obj is typed Object, the compiler does not check this six-argument call
				' at all. A GeoMean whose parameters cannot take these values is only found out at
				' run time, on this line.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6)
				' DoubleType.Result receives whatever GeoMean returned for six values, typed
				' Object since the call is late-bound.
				accessor.result = DoubleType.Result(result)
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>)
				' -----------------------------------
			ElseIf accessor.Has7Params Then
				' Seven tests run to get here: the six earlier ones were false and Has7Params was
				' true.
				Dim obj = accessor.prev.result.Obj
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
				' Seven parse calls run, from param1 through param7. A throw at param7 wastes the
				' six parses before it, since their values are discarded.
				Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
				' The seven values go to GeoMean in one call; the list cannot be shortened or
				' reordered without changing which parameter each script argument fills.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7)
				accessor.result = DoubleType.Result(result)
				' The flag goes up only after the seven-argument result is stored; the remaining
				' 23 tests are then skipped.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>)
				' -----------------------------------
			ElseIf accessor.Has8Params Then
				' Eight tests have run. The target comes from accessor.prev.result.Obj exactly as
				' in every other branch, so all branches depend on the same previous element.
				Dim obj = accessor.prev.result.Obj
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
				' param8 is the last value read. Parse order matches argument order, so an error
				' in an earlier argument surfaces before a later one is looked at.
				Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
				' The late binder matches these eight arguments against GeoMean's parameters at
				' run time. A member with a ParamArray can take all eight, as can one with eight
				' or more parameters whose extras are Optional.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8)
				accessor.result = DoubleType.Result(result)
				' At this point the accessor holds the eight-argument result and reports itself
				' resolved; the Return below passes that same stored value out.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>)
				' -----------------------------------
			ElseIf accessor.Has9Params Then
				' Nine tests are evaluated before this branch runs: Has1Params through Has8Params
				' false, then Has9Params true.
				Dim obj = accessor.prev.result.Obj
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
				' Nine parse calls have now run. Had param5 thrown, four would be done and the
				' four from param6 through param9 never read.
				Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
				' The names p1 through p9 can repeat across branches because each ElseIf body is
				' its own block scope; only this branch's nine locals are visible here.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9)
				accessor.result = DoubleType.Result(result)
				' Once set, the 21 tests from Has10Params through Has30Params are skipped.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>)
				' -----------------------------------
			ElseIf accessor.Has10Params Then
				' Ten tests run to reach here. A ten-argument call pays for all ten tests before
				' any parsing starts, and this method keeps no record of which test matched on an
				' earlier call.
				Dim obj = accessor.prev.result.Obj
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
				' p10 is the tenth and last parse in this branch; every earlier pN is already
				' computed, since parsing runs strictly from param1 upward.
				Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
				' Ten arguments are passed by position. If GeoMean rejects any one of them at run
				' time, no partial result is kept and accessor.result keeps its earlier value.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10)
				accessor.result = DoubleType.Result(result)
				' Marking resolved here sends control past the 20 tests that remain, straight to
				' the Return.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>)
				' -----------------------------------
			ElseIf accessor.Has11Params Then
				' Eleven count tests have been evaluated by now. Like every branch, this one
				' starts by reading the target before any argument.
				Dim obj = accessor.prev.result.Obj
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
				' The eleventh parse. An exception at this point would discard ten parsed values
				' and skip the call below.
				Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
				' The argument list has eleven entries. Dropping one would make this branch call
				' GeoMean with ten values while the script passed eleven, and the branch would
				' still report resolved.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11)
				accessor.result = DoubleType.Result(result)
				' The remaining 19 tests are skipped after this.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>)
				' -----------------------------------
			ElseIf accessor.Has12Params Then
				' Twelve tests have run: eleven false, then Has12Params true.
				Dim obj = accessor.prev.result.Obj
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
				' Twelve parse calls precede the call below. Each value is held only in its own
				' local until GeoMean consumes it.
				Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
				' The twelve values reach GeoMean in parse order. As in every branch, binding
				' happens at run time against whatever object the previous element produced.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12)
				accessor.result = DoubleType.Result(result)
				' After this the accessor is resolved with the twelve-argument result, and 18
				' tests are skipped.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>)
				' -----------------------------------
			ElseIf accessor.Has13Params Then
				' Thirteen tests are evaluated to get here; the obj read now is scoped to this
				' branch alone.
				Dim obj = accessor.prev.result.Obj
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
				' p13 closes the parse sequence for thirteen arguments. A failure at param7, for
				' example, leaves six parsed and six unread.
				Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
				' Thirteen arguments go to a late-bound GeoMean. Any member that binds must accept
				' thirteen values, through that many parameters, Optional extras or a ParamArray.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13)
				accessor.result = DoubleType.Result(result)
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>)
				' -----------------------------------
			ElseIf accessor.Has14Params Then
				' Fourteen tests run before this branch is entered.
				Dim obj = accessor.prev.result.Obj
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
				' Fourteen parses complete here, param1 first and param14 last.
				Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
				' The fourteen-value list is fixed at this call site; the late binder receives
				' exactly these fourteen arguments from this line, no more and no fewer.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14)
				accessor.result = DoubleType.Result(result)
				' Sixteen tests, Has15Params to Has30Params, are skipped once this runs.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>)
				' -----------------------------------
			ElseIf accessor.Has15Params Then
				' Reached after fifteen tests, halfway through the thirty counts this method
				' handles.
				Dim obj = accessor.prev.result.Obj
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
				' Fifteenth parse. As in every branch, all parsing happens before the call, so
				' GeoMean never sees a half-built argument list.
				Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
				' Fifteen values are passed by position. An Object-typed result comes back, which
				' the next line wraps.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15)
				accessor.result = DoubleType.Result(result)
				' Fifteen tests remain after this one and none of them is evaluated.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>)
				' -----------------------------------
			ElseIf accessor.Has16Params Then
				' Sixteen tests have been evaluated; a sixteen-argument script call lands here.
				Dim obj = accessor.prev.result.Obj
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
				' p16 is the last value read here; a throw at param16 discards fifteen parsed
				' values.
				Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
				' Sixteen arguments bind at run time to GeoMean on obj. Nothing here checks the
				' count against what the member accepts; a mismatch shows up as an exception from
				' this line.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16)
				accessor.result = DoubleType.Result(result)
				' Fourteen further tests are skipped.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>)
				' -----------------------------------
			ElseIf accessor.Has17Params Then
				' Seventeen tests run to reach this branch.
				Dim obj = accessor.prev.result.Obj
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
				' Seventeen parse calls, one per argument, all run before the call below.
				Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
				' The seventeen values go to GeoMean in order; accessor.result is not touched
				' until this call returns without error.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17)
				accessor.result = DoubleType.Result(result)
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>)
				' -----------------------------------
			ElseIf accessor.Has18Params Then
				' Eighteen tests have run: seventeen false, then Has18Params true.
				Dim obj = accessor.prev.result.Obj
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
				' The eighteenth and last parse; had param10 thrown instead, nine would be parsed
				' and eight left unread.
				Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
				' An eighteen-argument late-bound call. A GeoMean with eighteen or more
				' parameters, the extras Optional, or one with a ParamArray can take it.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18)
				accessor.result = DoubleType.Result(result)
				' Twelve tests are skipped once the flag is set.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>,<p19>)
				' -----------------------------------
			ElseIf accessor.Has19Params Then
				' Nineteen tests are evaluated before this block runs.
				Dim obj = accessor.prev.result.Obj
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
				' Nineteen values are now parsed and held in their own locals.
				Dim p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
				' All nineteen go to GeoMean in one call; the return value is typed Object because
				' obj is late-bound.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19)
				accessor.result = DoubleType.Result(result)
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>,<p19>,<p20>)
				' -----------------------------------
			ElseIf accessor.Has20Params Then
				' Twenty tests run to get here, and a twenty-argument call repeats all twenty each
				' time Execute is called.
				Dim obj = accessor.prev.result.Obj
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
				' param20 completes the list; param21 and beyond are not read here even if
				' present.
				Dim p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
				' Twenty arguments passed by position, so GeoMean's twentieth parameter position
				' receives the twentieth script argument.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20)
				accessor.result = DoubleType.Result(result)
				' Ten tests remain and are skipped.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>,<p19>,<p20>,<p21>)
				' -----------------------------------
			ElseIf accessor.Has21Params Then
				' Twenty-one tests have been evaluated by now.
				Dim obj = accessor.prev.result.Obj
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
				' Twenty-one parses precede the call; a throw at param21 discards twenty values.
				Dim p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
				' The late binder matches twenty-one arguments against obj's GeoMean at run time,
				' with the same options as the other branches: enough parameters, Optional extras,
				' or a ParamArray.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21)
				accessor.result = DoubleType.Result(result)
				' Nine remaining tests are skipped.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>,<p19>,<p20>,<p21>,<p22>)
				' -----------------------------------
			ElseIf accessor.Has22Params Then
				' Twenty-two tests run before this block.
				Dim obj = accessor.prev.result.Obj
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
				' Twenty-two values parsed, strictly in order from param1.
				Dim p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
				' Twenty-two arguments; their order here must match parse order so each script
				' argument fills the matching GeoMean parameter position.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22)
				accessor.result = DoubleType.Result(result)
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>,<p19>,<p20>,<p21>,<p22>,<p23>)
				' -----------------------------------
			ElseIf accessor.Has23Params Then
				' Reached after twenty-three tests, with the first twenty-two false.
				Dim obj = accessor.prev.result.Obj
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
				' The twenty-third parse closes the sequence for this count.
				Dim p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
				' Twenty-three values go to a single late-bound GeoMean call; a rejected argument
				' throws here and result is never assigned.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23)
				accessor.result = DoubleType.Result(result)
				' Seven tests are skipped after this.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>,<p19>,<p20>,<p21>,<p22>,<p23>,<p24>)
				' -----------------------------------
			ElseIf accessor.Has24Params Then
				' Twenty-four tests have been evaluated to get here.
				Dim obj = accessor.prev.result.Obj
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
				' Twenty-four parse calls in all; if param12 throws, eleven are done and twelve
				' never read.
				Dim p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
				' Twenty-four arguments are bound at run time against the previous element's
				' object.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24)
				accessor.result = DoubleType.Result(result)
				' Six remaining tests are skipped.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>,<p19>,<p20>,<p21>,<p22>,<p23>,<p24>,<p25>)
				' -----------------------------------
			ElseIf accessor.Has25Params Then
				' Twenty-five tests run before this branch; a twenty-five-argument call ends up
				' here.
				Dim obj = accessor.prev.result.Obj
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
				' param25 is the last parse in this branch.
				Dim p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
				' Twenty-five values passed by position; the call returns Object, wrapped on the
				' next line.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25)
				accessor.result = DoubleType.Result(result)
				' Five tests are skipped now.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>,<p19>,<p20>,<p21>,<p22>,<p23>,<p24>,<p25>,<p26>)
				' -----------------------------------
			ElseIf accessor.Has26Params Then
				' Twenty-six tests have run: twenty-five false, then Has26Params true.
				Dim obj = accessor.prev.result.Obj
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
				' Twenty-six values are parsed, each into its own block-scoped local.
				Dim p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
				' Twenty-six arguments reach GeoMean; as elsewhere, the accessor is unchanged
				' unless this call and the wrapping both succeed.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26)
				accessor.result = DoubleType.Result(result)
				' Four tests are skipped.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>,<p19>,<p20>,<p21>,<p22>,<p23>,<p24>,<p25>,<p26>,<p27>)
				' -----------------------------------
			ElseIf accessor.Has27Params Then
				' Twenty-seven tests are evaluated to reach this branch.
				Dim obj = accessor.prev.result.Obj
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
				' The twenty-seventh parse; a throw here discards twenty-six parsed values.
				Dim p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
				' A twenty-seven-argument late-bound call, bound against obj at run time.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27)
				accessor.result = DoubleType.Result(result)
				' Three remaining tests are skipped.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>,<p19>,<p20>,<p21>,<p22>,<p23>,<p24>,<p25>,<p26>,<p27>,<p28>)
				' -----------------------------------
			ElseIf accessor.Has28Params Then
				' Twenty-eight tests run before this block.
				Dim obj = accessor.prev.result.Obj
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
				' Twenty-eight parses done, from param1 to param28.
				Dim p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
				' Twenty-eight values go to GeoMean by position.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28)
				accessor.result = DoubleType.Result(result)
				' Only Has29Params and Has30Params remain, and neither is evaluated.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>,<p19>,<p20>,<p21>,<p22>,<p23>,<p24>,<p25>,<p26>,<p27>,<p28>,<p29>)
				' -----------------------------------
			ElseIf accessor.Has29Params Then
				' Twenty-nine tests have run; only the Has30Params test lies below.
				Dim obj = accessor.prev.result.Obj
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
				' param29 is the last value read here; param30 is never read in this branch.
				Dim p29 = ScriptUtils.ParseAccessorParam(accessor.param29)
				' Twenty-nine arguments passed to the late-bound GeoMean.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29)
				accessor.result = DoubleType.Result(result)
				' The final test, Has30Params, is skipped.
				accessor.resolved = True
				' worksheet.geomean(<p1>,<p2>,<p3>,<p4>,<p5>,<p6>,<p7>,<p8>,<p9>,<p10>,<p11>,<p12>,<p13>,<p14>,<p15>,<p16>,<p17>,<p18>,<p19>,<p20>,<p21>,<p22>,<p23>,<p24>,<p25>,<p26>,<p27>,<p28>,<p29>,<p30>)
				' -----------------------------------
			ElseIf accessor.Has30Params Then
				' Same steps as every branch above: take the target from the previous element,
				' parse param1 through param30 in order, call GeoMean, then store the result
				' and mark the accessor resolved.
				Dim obj = accessor.prev.result.Obj
				' All thirty tests have been evaluated to get here, the most this method ever
				' runs; a call that matches none also evaluates all thirty.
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
				' Thirty parse calls in all, the longest sequence in this method; a throw at
				' param30 discards twenty-nine values.
				Dim p30 = ScriptUtils.ParseAccessorParam(accessor.param30)
				' Thirty is the largest count handled here. A call with more arguments matches
				' no branch and falls through to the return without being resolved.
				Dim result = obj.GeoMean(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30)
				' The wrapped thirty-argument result replaces any earlier accessor.result and is
				' what the Return passes out.
				accessor.result = DoubleType.Result(result)
				' No tests follow, so this leads directly to End If and the Return.
				accessor.resolved = True
			End If
			' When no HasNParams test is true, as with zero arguments or more than thirty, no
			' branch runs. The resolved flag is left as it was, and whatever accessor.result
			' already held is returned unchanged.
			Return accessor.result
		End Function
	End Class

End Class
