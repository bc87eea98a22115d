Imports cyrevan.script.common

Partial Public Class HarMeanResolver
   Inherits AbstractExcelResolver

   Partial Public Class action_worksheetfunction_harmean
      Inherits ElementResolverAction

      ''' <summary>
      ''' Runs one harmonic-mean step. The argument count picks one of thirty branches, each
      ''' parsing param1 to paramN in order and making one late-bound HarMean call on the
      ''' previous step's object. Only a branch that finishes sets accessor.result and
      ''' accessor.resolved. With no match, both stay as they were and the prior result is
      ''' returned. The resolver, scope and context arguments are not read here.
      ''' </summary>
      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

         ' The checks run from 1 up to 30 and only the first true one runs. If more than one
         ' HasNParams could be true for the same accessor, the lowest count wins. An accessor
         ' with zero arguments, or with a count none of these checks accept, goes through no
         ' branch at all.
         If accessor.Has1Params Then
            ' Typed As Object on purpose: the HarMean call below binds late, at run time, not
            ' at compile time. The previous step must already hold a result whose Obj has a
            ' HarMean member accepting this many arguments. If accessor.prev or its result is
            ' Nothing, this line fails before any argument is parsed.
            Dim prev1_obj As Object = accessor.prev.result.Obj
            ' Arguments are parsed before the call. If any parse throws, HarMean is never
            ' reached and the step stays unresolved.
            Dim param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound call, so the member is looked up on the object's run-time type. A
            ' missing or mismatched member fails here, not at build time. Example: one argument
            ' of 5 gives a harmonic mean of 5, because 1 / (1/5) = 5.
            Dim tmp_result_ = prev1_obj.HarMean(param_1)
            ' With late binding the call returns Object, so tmp_result_ is Object and the
            ' number is handed to DoubleType.Result unconverted.
            accessor.result = DoubleType.Result(tmp_result_)
            ' Set only after result is assigned. An exception from the call or the wrapping
            ' leaves resolved untouched, so a step is never marked done without a result.
            accessor.resolved = True
         ElseIf accessor.Has2Params Then
            ' Two arguments. The digit suffixes only keep names apart: param_11 here is param1
            ' of this branch, not a parameter eleven. Each name lives only inside its own
            ' ElseIf block, which is why tmp_result_ can repeat in every branch. Example: 2 and
            ' 6 give 2 / (1/2 + 1/6) = 2 / (2/3) = 3.
            Dim prev2_obj As Object = accessor.prev.result.Obj
            ' Parses the first argument of the two-argument form. With local type inference on,
            ' param_11 gets ParseAccessorParam's declared return type; otherwise it is Object.
            ' Either way the parsed value goes to HarMean as it is. The late binder then compares
            ' its run-time type against the parameter types of whatever HarMean members prev2_obj
            ' has.
            Dim param_11 = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Runs only after param1 has parsed without error. If this parse throws, the param1
            ' value is dropped, because nothing from this branch has been written to the accessor
            ' yet.
            Dim param_21 = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Arguments are passed by position, param1 first, matching the order they were
            ' parsed in.
            Dim tmp_result_ = prev2_obj.HarMean(param_11, param_21)
            ' Overwrites accessor.result. prev2_obj came from accessor.prev, a different accessor,
            ' so replacing this result does not change the object the call was made on. Example of
            ' the value handed in: a harmonic mean of 10 and 40 is 2 / (0.1 + 0.025) = 2 / 0.125 =
            ' 16.
            accessor.result = DoubleType.Result(tmp_result_)
            ' No branch ever writes False, so Execute can only turn this flag on. An accessor that
            ' was already resolved before this call stays resolved even when this call matches no
            ' branch.
            accessor.resolved = True
         ElseIf accessor.Has3Params Then
            ' Three arguments. Example: 1, 2 and 4 give 3 / (1 + 0.5 + 0.25) = 3 / 1.75, about
            ' 1.714. A zero argument makes one reciprocal undefined. How that is reported is up
            ' to the called object, and any exception it throws leaves this step unresolved.
            Dim prev3_obj As Object = accessor.prev.result.Obj
            ' Branch offset 2: param_12, param_22 and param_32 stand for param1 to param3. Only
            ' these three accessor fields are read, and any values in param4 or higher are ignored
            ' by this branch.
            Dim param_12 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_22 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_32 = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' Calling a member on a variable typed Object is late binding, which Visual Basic
            ' allows only with Option Strict Off. This file therefore builds only under that
            ' setting, and a project-wide switch to Option Strict On would reject every HarMean
            ' call here.
            Dim tmp_result_ = prev3_obj.HarMean(param_12, param_22, param_32)
            ' Duplicates count each time they appear. Example: 2, 2 and 8 give 3 / (0.5 + 0.5 +
            ' 0.125) = 3 / 1.125, about 2.667, while 2 and 8 alone give 2 / 0.625 = 3.2.
            accessor.result = DoubleType.Result(tmp_result_)
            ' After this line the branch is complete. Control goes straight to the Return and
            ' skips every later HasNParams check.
            accessor.resolved = True
         ElseIf accessor.Has4Params Then
            ' Four arguments. Example: 1, 2, 3 and 6 have reciprocals summing to 1 + 0.5 +
            ' 0.333 + 0.167 = 2, so the mean is 4 / 2 = 2.
            Dim prev4_obj As Object = accessor.prev.result.Obj
            ' Offset 3 in the names: param_13 through param_43 are param1 through param4. The four
            ' parses run top to bottom, and the call below lists them in the same order.
            Dim param_13 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_23 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_33 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_43 = ScriptUtils.ParseAccessorParam(accessor.param4)
            ' The binder picks the member from the run-time types of the four parsed values. The
            ' same script can therefore reach different HarMean overloads if parsing yields
            ' different types for its arguments.
            Dim tmp_result_ = prev4_obj.HarMean(param_13, param_23, param_33, param_43)
            accessor.result = DoubleType.Result(tmp_result_)
            ' Execute does not check resolved before it starts. A second call on the same accessor
            ' would parse all four arguments again, call HarMean again and overwrite this result.
            accessor.resolved = True
         ElseIf accessor.Has5Params Then
            ' Five arguments. All five parses finish before the call, so an exception from
            ' param5 still means the earlier parses ran without effect on the step.
            Dim prev5_obj As Object = accessor.prev.result.Obj
            ' Offset 4: param_14 is param1 and param_54 is param5. Each parse reads one accessor
            ' field by name. The fields are not looped over, so each argument count needs its own
            ' written-out list.
            Dim param_14 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_24 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_34 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_44 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_54 = ScriptUtils.ParseAccessorParam(accessor.param5)
            ' Five values. Example: 1, 2, 4, 4 and 4 have reciprocals summing to 1 + 0.5 + 0.25 +
            ' 0.25 + 0.25 = 2.25. The harmonic mean is 5 / 2.25, about 2.222, pulled well below
            ' the arithmetic mean of 3 by the single 1.
            Dim tmp_result_ = prev5_obj.HarMean(param_14, param_24, param_34, param_44, param_54)
            accessor.result = DoubleType.Result(tmp_result_)
            ' This is the same end-of-branch pair as in every other count. Setting resolved before
            ' result would briefly show the step as done while result still held the old value. An
            ' exception in DoubleType.Result would then leave that mixed state behind.
            accessor.resolved = True
         ElseIf accessor.Has6Params Then
            ' Six arguments. The name suffix is the parameter number followed by 5, so param_65
            ' is param6 of this branch.
            Dim prev6_obj As Object = accessor.prev.result.Obj
            ' Six parses in order, param1 to param6, each stored under a name ending in 5.
            Dim param_15 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_25 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_35 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_45 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_55 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_65 = ScriptUtils.ParseAccessorParam(accessor.param6)
            ' Scaling every input scales the harmonic mean by the same factor. Example: 1, 1, 2,
            ' 2, 4, 4 give 6 / (1 + 1 + 0.5 + 0.5 + 0.25 + 0.25) = 6 / 3.5, about 1.714. Doubling
            ' all six inputs gives about 3.429.
            Dim tmp_result_ = prev6_obj.HarMean(param_15, param_25, param_35, param_45, param_55, param_65)
            ' The value stored is whatever DoubleType.Result returns for tmp_result_. A later step
            ' whose prev is this accessor reads it back as result.Obj, the same path this branch
            ' used to get prev6_obj.
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has7Params Then
            ' Seven arguments. The result handling below matches every other branch. A change
            ' to how results are stored or marked resolved has to be made in all thirty.
            Dim prev7_obj As Object = accessor.prev.result.Obj
            ' Offset 6: param_16 through param_76 are param1 through param7.
            Dim param_16 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_26 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_36 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_46 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_56 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_66 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_76 = ScriptUtils.ParseAccessorParam(accessor.param7)
            ' Seven values. Example: six 7s and one 14 give 7 / (6/7 + 1/14) = 7 / (13/14) =
            ' 98/13, about 7.538.
            Dim tmp_result_ = prev7_obj.HarMean(param_16, param_26, param_36, param_46, param_56, param_66, param_76)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has8Params Then
            ' Eight arguments. Equal inputs return that same value: eight copies of 4 give 8 /
            ' (8 × 0.25) = 4.
            Dim prev8_obj As Object = accessor.prev.result.Obj
            ' Offset 7 in the names: param_17 for param1 through param_87 for param8.
            Dim param_17 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_27 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_37 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_47 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_57 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_67 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_77 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_87 = ScriptUtils.ParseAccessorParam(accessor.param8)
            ' A harmonic mean depends only on the sum of reciprocals, so the order of the eight
            ' values does not change it. The call still keeps param1 to param8 in order, so each
            ' value sits in the parameter position the late binder matches.
            Dim tmp_result_ = prev8_obj.HarMean(param_17, param_27, param_37, param_47, param_57, param_67, param_77, param_87)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has9Params Then
            ' Nine arguments, param1 through param9, parsed and passed in that order.
            Dim prev9_obj As Object = accessor.prev.result.Obj
            ' Offset 8 in the names. Nine parses follow, one for each accessor field from param1
            ' to param9, with none skipped.
            Dim param_18 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_28 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_38 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_48 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_58 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_68 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_78 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_88 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_98 = ScriptUtils.ParseAccessorParam(accessor.param9)
            ' Nine values. Example: one 1 and eight 9s have reciprocals summing to 1 + 8/9 = 17/9,
            ' so the mean is 9 / (17/9) = 81/17, about 4.765.
            Dim tmp_result_ = prev9_obj.HarMean(param_18, param_28, param_38, param_48, param_58, param_68, param_78, param_88, param_98)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has10Params Then
            ' Ten arguments. Here param_109 is param10 and param_19 is param1; read the suffix
            ' as parameter number followed by branch offset 9.
            Dim prev10_obj As Object = accessor.prev.result.Obj
            ' Ten parses follow, under names ending in 9. Any one of param1 to param10 can throw,
            ' and the branch stops at the first parse that does.
            Dim param_19 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_29 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_39 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_49 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_59 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_69 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_79 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_89 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_99 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_109 = ScriptUtils.ParseAccessorParam(accessor.param10)
            ' Ten values. Example: 1 through 10 have reciprocals summing to about 2.929, so the
            ' harmonic mean is 10 / 2.929, about 3.414.
            Dim tmp_result_ = prev10_obj.HarMean(param_19, param_29, param_39, param_49, param_59, param_69, param_79, param_89, param_99, param_109)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has11Params Then
            ' Eleven arguments. From here on the parameter number and the branch offset run
            ' together in the names: param_110 is param1, param_1010 is param10, param_1110 is
            ' param11.
            Dim prev11_obj As Object = accessor.prev.result.Obj
            ' The eleven-argument branch starts here. Its parse lines are those of the
            ' ten-argument branch plus one more, for param11. Apart from that, only the name
            ' suffixes differ.
            Dim param_110 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_210 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_310 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_410 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_510 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_610 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_710 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_810 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_910 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1010 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1110 = ScriptUtils.ParseAccessorParam(accessor.param11)
            ' Eleven values. Example: ten 1s and one 11 give 11 / (10 + 1/11) = 11 / (111/11) =
            ' 121/111, about 1.090.
            Dim tmp_result_ = prev11_obj.HarMean(param_110, param_210, param_310, param_410, param_510, param_610, param_710, param_810, param_910, param_1010, param_1110)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has12Params Then
            ' Twelve arguments. As above, param_1211 is param12 of this branch, not a parameter
            ' numbered 1211.
            Dim prev12_obj As Object = accessor.prev.result.Obj
            ' Offset 11: drop the trailing 11 to get the field, so param_511 is param5 and
            ' param_1111 is param11.
            Dim param_111 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_211 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_311 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_411 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_511 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_611 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_711 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_811 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_911 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1011 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1111 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1211 = ScriptUtils.ParseAccessorParam(accessor.param12)
            ' Twelve values. Example: six 2s and six 6s give 12 / (6 × 0.5 + 6 × 1/6) = 12 / (3 +
            ' 1) = 3. That matches the two-value case of 2 and 6, because repeating a whole list
            ' the same number of times leaves the harmonic mean unchanged.
            Dim tmp_result_ = prev12_obj.HarMean(param_111, param_211, param_311, param_411, param_511, param_611, param_711, param_811, param_911, param_1011, param_1111, param_1211)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has13Params Then
            ' Thirteen arguments. The previous step's object is read once per branch and reused
            ' for the single call, so the call always goes to the object present when this step
            ' started.
            Dim prev13_obj As Object = accessor.prev.result.Obj
            ' Offset 12 in the names: param_112 for param1 up to param_1312 for param13.
            Dim param_112 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_212 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_312 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_412 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_512 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_612 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_712 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_812 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_912 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1012 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1112 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1212 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1312 = ScriptUtils.ParseAccessorParam(accessor.param13)
            ' For positive inputs the harmonic mean lies between the smallest and largest value
            ' and is pulled toward the small ones. Example: twelve 100s and one 1 give 13 / (0.12
            ' + 1) = 13 / 1.12, about 11.61.
            Dim tmp_result_ = prev13_obj.HarMean(param_112, param_212, param_312, param_412, param_512, param_612, param_712, param_812, param_912, param_1012, param_1112, param_1212, param_1312)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has14Params Then
            ' Fourteen arguments, param1 through param14. Any parse failure leaves
            ' accessor.result as it was before this step.
            Dim prev14_obj As Object = accessor.prev.result.Obj
            ' Offset 13: param_113 is param1 and param_1413 is param14.
            Dim param_113 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_213 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_313 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_413 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_513 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_613 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_713 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_813 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_913 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1013 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1113 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1213 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1313 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1413 = ScriptUtils.ParseAccessorParam(accessor.param14)
            ' Reaching this call means Has1Params to Has13Params were each evaluated and found
            ' false, and Has14Params was found true. That makes fourteen checks before the first
            ' parse of this branch.
            Dim tmp_result_ = prev14_obj.HarMean(param_113, param_213, param_313, param_413, param_513, param_613, param_713, param_813, param_913, param_1013, param_1113, param_1213, param_1313, param_1413)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has15Params Then
            ' Fifteen arguments. The late-bound call must find a HarMean overload or
            ' optional-parameter list taking fifteen arguments on the run-time object.
            Dim prev15_obj As Object = accessor.prev.result.Obj
            ' Offset 14 in the names. Fifteen parses follow, param1 to param15.
            Dim param_114 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_214 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_314 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_414 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_514 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_614 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_714 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_814 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_914 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1014 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1114 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1214 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1314 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1414 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1514 = ScriptUtils.ParseAccessorParam(accessor.param15)
            ' Fifteen values. Example: five each of 1, 3 and 9 give 15 / (5 + 5/3 + 5/9) = 15 /
            ' (65/9) = 135/65, about 2.077.
            Dim tmp_result_ = prev15_obj.HarMean(param_114, param_214, param_314, param_414, param_514, param_614, param_714, param_814, param_914, param_1014, param_1114, param_1214, param_1314, param_1414, param_1514)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has16Params Then
            ' Sixteen arguments. Adding or removing a parse line here without changing the call
            ' leaves a parsed value unused or an argument missing, and only run time reports
            ' the mismatch.
            Dim prev16_obj As Object = accessor.prev.result.Obj
            ' Offset 15: param_115 through param_1615. The call below takes these sixteen in the
            ' same order.
            Dim param_115 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_215 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_315 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_415 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_515 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_615 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_715 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_815 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_915 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1015 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1115 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1215 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1315 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1415 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1515 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1615 = ScriptUtils.ParseAccessorParam(accessor.param16)
            ' Sixteen values. Example: eight 4s and eight 12s give 16 / (2 + 8/12) = 16 / (8/3) =
            ' 6.
            Dim tmp_result_ = prev16_obj.HarMean(param_115, param_215, param_315, param_415, param_515, param_615, param_715, param_815, param_915, param_1015, param_1115, param_1215, param_1315, param_1415, param_1515, param_1615)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has17Params Then
            ' Seventeen arguments. Names ending in 16 belong to this branch only, for example
            ' param_1716 is param17.
            Dim prev17_obj As Object = accessor.prev.result.Obj
            ' Seventeen parses follow, under names ending in 16.
            Dim param_116 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_216 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_316 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_416 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_516 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_616 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_716 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_816 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_916 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1016 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1116 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1216 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1316 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1416 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1516 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1616 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1716 = ScriptUtils.ParseAccessorParam(accessor.param17)
            ' The call line must list exactly these seventeen locals. A name copied from a
            ' neighbouring branch, such as one ending in 15, would not compile here, because that
            ' name belongs to a different ElseIf block.
            Dim tmp_result_ = prev17_obj.HarMean(param_116, param_216, param_316, param_416, param_516, param_616, param_716, param_816, param_916, param_1016, param_1116, param_1216, param_1316, param_1416, param_1516, param_1616, param_1716)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has18Params Then
            ' Eighteen arguments, parsed in order param1 to param18 before the call.
            Dim prev18_obj As Object = accessor.prev.result.Obj
            ' Offset 17 in the names: param_117 for param1 through param_1817 for param18.
            Dim param_117 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_217 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_317 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_417 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_517 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_617 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_717 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_817 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_917 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1017 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1117 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1217 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1317 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1417 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1517 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1617 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1717 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1817 = ScriptUtils.ParseAccessorParam(accessor.param18)
            ' Eighteen values. Example: nine 5s and nine 20s give 18 / (9 × 0.2 + 9 × 0.05) = 18 /
            ' 2.25 = 8.
            Dim tmp_result_ = prev18_obj.HarMean(param_117, param_217, param_317, param_417, param_517, param_617, param_717, param_817, param_917, param_1017, param_1117, param_1217, param_1317, param_1417, param_1517, param_1617, param_1717, param_1817)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has19Params Then
            ' Nineteen arguments. If HarMean throws, neither result nor resolved is written and
            ' the exception leaves Execute.
            Dim prev19_obj As Object = accessor.prev.result.Obj
            ' Offset 18: param_118 through param_1918.
            Dim param_118 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_218 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_318 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_418 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_518 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_618 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_718 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_818 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_918 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1018 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1118 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1218 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1318 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1418 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1518 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1618 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1718 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1818 = ScriptUtils.ParseAccessorParam(accessor.param18)
            Dim param_1918 = ScriptUtils.ParseAccessorParam(accessor.param19)
            ' Nineteen values. Example: eighteen 1s and one 19 give 19 / (18 + 1/19) = 19 /
            ' (343/19) = 361/343, about 1.052.
            Dim tmp_result_ = prev19_obj.HarMean(param_118, param_218, param_318, param_418, param_518, param_618, param_718, param_818, param_918, param_1018, param_1118, param_1218, param_1318, param_1418, param_1518, param_1618, param_1718, param_1818, param_1918)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has20Params Then
            ' Twenty arguments. Example: twenty copies of 10 give 20 / (20 × 0.1) = 10.
            Dim prev20_obj As Object = accessor.prev.result.Obj
            ' Offset 19 in the names. Twenty parses run before the call.
            Dim param_119 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_219 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_319 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_419 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_519 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_619 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_719 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_819 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_919 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1019 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1119 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1219 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1319 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1419 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1519 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1619 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1719 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1819 = ScriptUtils.ParseAccessorParam(accessor.param18)
            Dim param_1919 = ScriptUtils.ParseAccessorParam(accessor.param19)
            Dim param_2019 = ScriptUtils.ParseAccessorParam(accessor.param20)
            ' Nothing before this line has touched accessor.result or accessor.resolved. All
            ' twenty parses and this call have to succeed for the step to change at all.
            Dim tmp_result_ = prev20_obj.HarMean(param_119, param_219, param_319, param_419, param_519, param_619, param_719, param_819, param_919, param_1019, param_1119, param_1219, param_1319, param_1419, param_1519, param_1619, param_1719, param_1819, param_1919, param_2019)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has21Params Then
            ' Twenty-one arguments. Suffix 20 marks this branch: param_2120 is param21,
            ' param_120 is param1.
            Dim prev21_obj As Object = accessor.prev.result.Obj
            ' Offset 20, with twenty-one parses following.
            Dim param_120 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_220 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_320 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_420 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_520 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_620 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_720 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_820 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_920 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1020 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1120 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1220 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1320 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1420 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1520 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1620 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1720 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1820 = ScriptUtils.ParseAccessorParam(accessor.param18)
            Dim param_1920 = ScriptUtils.ParseAccessorParam(accessor.param19)
            Dim param_2020 = ScriptUtils.ParseAccessorParam(accessor.param20)
            Dim param_2120 = ScriptUtils.ParseAccessorParam(accessor.param21)
            ' Twenty-one values. Example: seven each of 1, 2 and 4 give 21 / (7 + 3.5 + 1.75) = 21
            ' / 12.25, about 1.714. That is the same as the three-value example of 1, 2 and 4.
            Dim tmp_result_ = prev21_obj.HarMean(param_120, param_220, param_320, param_420, param_520, param_620, param_720, param_820, param_920, param_1020, param_1120, param_1220, param_1320, param_1420, param_1520, param_1620, param_1720, param_1820, param_1920, param_2020, param_2120)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has22Params Then
            ' Twenty-two arguments, param1 through param22, passed by position.
            Dim prev22_obj As Object = accessor.prev.result.Obj
            ' Offset 21: param_121 is param1 and param_2221 is param22.
            Dim param_121 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_221 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_321 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_421 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_521 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_621 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_721 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_821 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_921 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1021 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1121 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1221 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1321 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1421 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1521 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1621 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1721 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1821 = ScriptUtils.ParseAccessorParam(accessor.param18)
            Dim param_1921 = ScriptUtils.ParseAccessorParam(accessor.param19)
            Dim param_2021 = ScriptUtils.ParseAccessorParam(accessor.param20)
            Dim param_2121 = ScriptUtils.ParseAccessorParam(accessor.param21)
            Dim param_2221 = ScriptUtils.ParseAccessorParam(accessor.param22)
            ' Twenty-two values. Example: eleven 3s and eleven 6s give 22 / (11/3 + 11/6) = 22 /
            ' 5.5 = 4.
            Dim tmp_result_ = prev22_obj.HarMean(param_121, param_221, param_321, param_421, param_521, param_621, param_721, param_821, param_921, param_1021, param_1121, param_1221, param_1321, param_1421, param_1521, param_1621, param_1721, param_1821, param_1921, param_2021, param_2121, param_2221)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has23Params Then
            ' Twenty-three arguments. The earlier, shorter branches are checked first, so this
            ' one runs only when Has1Params through Has22Params are all false.
            Dim prev23_obj As Object = accessor.prev.result.Obj
            ' Offset 22 in the names: param_122 for param1 up to param_2322 for param23.
            Dim param_122 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_222 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_322 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_422 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_522 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_622 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_722 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_822 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_922 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1022 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1122 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1222 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1322 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1422 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1522 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1622 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1722 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1822 = ScriptUtils.ParseAccessorParam(accessor.param18)
            Dim param_1922 = ScriptUtils.ParseAccessorParam(accessor.param19)
            Dim param_2022 = ScriptUtils.ParseAccessorParam(accessor.param20)
            Dim param_2122 = ScriptUtils.ParseAccessorParam(accessor.param21)
            Dim param_2222 = ScriptUtils.ParseAccessorParam(accessor.param22)
            Dim param_2322 = ScriptUtils.ParseAccessorParam(accessor.param23)
            ' Whatever each parse returns, including Nothing, is passed on unchecked. This method
            ' adds no test of its own for missing or non-numeric arguments before the call.
            Dim tmp_result_ = prev23_obj.HarMean(param_122, param_222, param_322, param_422, param_522, param_622, param_722, param_822, param_922, param_1022, param_1122, param_1222, param_1322, param_1422, param_1522, param_1622, param_1722, param_1822, param_1922, param_2022, param_2122, param_2222, param_2322)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has24Params Then
            ' Twenty-four arguments. Every argument goes through ParseAccessorParam, so none
            ' reaches HarMean in its raw accessor form.
            Dim prev24_obj As Object = accessor.prev.result.Obj
            ' Offset 23: param_123 through param_2423.
            Dim param_123 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_223 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_323 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_423 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_523 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_623 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_723 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_823 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_923 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1023 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1123 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1223 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1323 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1423 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1523 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1623 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1723 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1823 = ScriptUtils.ParseAccessorParam(accessor.param18)
            Dim param_1923 = ScriptUtils.ParseAccessorParam(accessor.param19)
            Dim param_2023 = ScriptUtils.ParseAccessorParam(accessor.param20)
            Dim param_2123 = ScriptUtils.ParseAccessorParam(accessor.param21)
            Dim param_2223 = ScriptUtils.ParseAccessorParam(accessor.param22)
            Dim param_2323 = ScriptUtils.ParseAccessorParam(accessor.param23)
            Dim param_2423 = ScriptUtils.ParseAccessorParam(accessor.param24)
            ' Twenty-four values. Example: twelve 2s and twelve 3s give 24 / (6 + 4) = 24 / 10 =
            ' 2.4.
            Dim tmp_result_ = prev24_obj.HarMean(param_123, param_223, param_323, param_423, param_523, param_623, param_723, param_823, param_923, param_1023, param_1123, param_1223, param_1323, param_1423, param_1523, param_1623, param_1723, param_1823, param_1923, param_2023, param_2123, param_2223, param_2323, param_2423)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has25Params Then
            ' Twenty-five arguments. As in every branch, resolved is set only as the last step.
            Dim prev25_obj As Object = accessor.prev.result.Obj
            ' Offset 24 in the names: param_124 for param1 through param_2524 for param25.
            Dim param_124 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_224 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_324 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_424 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_524 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_624 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_724 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_824 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_924 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1024 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1124 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1224 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1324 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1424 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1524 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1624 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1724 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1824 = ScriptUtils.ParseAccessorParam(accessor.param18)
            Dim param_1924 = ScriptUtils.ParseAccessorParam(accessor.param19)
            Dim param_2024 = ScriptUtils.ParseAccessorParam(accessor.param20)
            Dim param_2124 = ScriptUtils.ParseAccessorParam(accessor.param21)
            Dim param_2224 = ScriptUtils.ParseAccessorParam(accessor.param22)
            Dim param_2324 = ScriptUtils.ParseAccessorParam(accessor.param23)
            Dim param_2424 = ScriptUtils.ParseAccessorParam(accessor.param24)
            Dim param_2524 = ScriptUtils.ParseAccessorParam(accessor.param25)
            ' Twenty-five values. Example: twenty-four 10s and one 5 give 25 / (2.4 + 0.2) = 25 /
            ' 2.6, about 9.615.
            Dim tmp_result_ = prev25_obj.HarMean(param_124, param_224, param_324, param_424, param_524, param_624, param_724, param_824, param_924, param_1024, param_1124, param_1224, param_1324, param_1424, param_1524, param_1624, param_1724, param_1824, param_1924, param_2024, param_2124, param_2224, param_2324, param_2424, param_2524)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has26Params Then
            ' Twenty-six arguments. Suffix 25 marks this branch: param_2625 is param26.
            Dim prev26_obj As Object = accessor.prev.result.Obj
            ' Offset 25: param_125 is param1, counting up to param_2625 for param26.
            Dim param_125 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_225 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_325 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_425 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_525 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_625 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_725 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_825 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_925 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1025 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1125 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1225 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1325 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1425 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1525 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1625 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1725 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1825 = ScriptUtils.ParseAccessorParam(accessor.param18)
            Dim param_1925 = ScriptUtils.ParseAccessorParam(accessor.param19)
            Dim param_2025 = ScriptUtils.ParseAccessorParam(accessor.param20)
            Dim param_2125 = ScriptUtils.ParseAccessorParam(accessor.param21)
            Dim param_2225 = ScriptUtils.ParseAccessorParam(accessor.param22)
            Dim param_2325 = ScriptUtils.ParseAccessorParam(accessor.param23)
            Dim param_2425 = ScriptUtils.ParseAccessorParam(accessor.param24)
            Dim param_2525 = ScriptUtils.ParseAccessorParam(accessor.param25)
            Dim param_2625 = ScriptUtils.ParseAccessorParam(accessor.param26)
            ' Twenty-six values. Example: thirteen 1s and thirteen 3s give 26 / (13 + 13/3) = 26 /
            ' (52/3) = 1.5.
            Dim tmp_result_ = prev26_obj.HarMean(param_125, param_225, param_325, param_425, param_525, param_625, param_725, param_825, param_925, param_1025, param_1125, param_1225, param_1325, param_1425, param_1525, param_1625, param_1725, param_1825, param_1925, param_2025, param_2125, param_2225, param_2325, param_2425, param_2525, param_2625)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has27Params Then
            ' Twenty-seven arguments, param1 through param27, parsed before the single call.
            Dim prev27_obj As Object = accessor.prev.result.Obj
            ' Offset 26 in the names: param_126 through param_2726.
            Dim param_126 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_226 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_326 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_426 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_526 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_626 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_726 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_826 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_926 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1026 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1126 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1226 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1326 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1426 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1526 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1626 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1726 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1826 = ScriptUtils.ParseAccessorParam(accessor.param18)
            Dim param_1926 = ScriptUtils.ParseAccessorParam(accessor.param19)
            Dim param_2026 = ScriptUtils.ParseAccessorParam(accessor.param20)
            Dim param_2126 = ScriptUtils.ParseAccessorParam(accessor.param21)
            Dim param_2226 = ScriptUtils.ParseAccessorParam(accessor.param22)
            Dim param_2326 = ScriptUtils.ParseAccessorParam(accessor.param23)
            Dim param_2426 = ScriptUtils.ParseAccessorParam(accessor.param24)
            Dim param_2526 = ScriptUtils.ParseAccessorParam(accessor.param25)
            Dim param_2626 = ScriptUtils.ParseAccessorParam(accessor.param26)
            Dim param_2726 = ScriptUtils.ParseAccessorParam(accessor.param27)
            ' Twenty-seven values. Example: nine each of 2, 3 and 6 give 27 / (4.5 + 3 + 1.5) = 27
            ' / 9 = 3.
            Dim tmp_result_ = prev27_obj.HarMean(param_126, param_226, param_326, param_426, param_526, param_626, param_726, param_826, param_926, param_1026, param_1126, param_1226, param_1326, param_1426, param_1526, param_1626, param_1726, param_1826, param_1926, param_2026, param_2126, param_2226, param_2326, param_2426, param_2526, param_2626, param_2726)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has28Params Then
            ' Twenty-eight arguments. A late-binding failure here surfaces at run time as an
            ' exception from the call line.
            Dim prev28_obj As Object = accessor.prev.result.Obj
            ' Offset 27: param_127 through param_2827.
            Dim param_127 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_227 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_327 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_427 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_527 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_627 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_727 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_827 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_927 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1027 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1127 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1227 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1327 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1427 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1527 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1627 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1727 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1827 = ScriptUtils.ParseAccessorParam(accessor.param18)
            Dim param_1927 = ScriptUtils.ParseAccessorParam(accessor.param19)
            Dim param_2027 = ScriptUtils.ParseAccessorParam(accessor.param20)
            Dim param_2127 = ScriptUtils.ParseAccessorParam(accessor.param21)
            Dim param_2227 = ScriptUtils.ParseAccessorParam(accessor.param22)
            Dim param_2327 = ScriptUtils.ParseAccessorParam(accessor.param23)
            Dim param_2427 = ScriptUtils.ParseAccessorParam(accessor.param24)
            Dim param_2527 = ScriptUtils.ParseAccessorParam(accessor.param25)
            Dim param_2627 = ScriptUtils.ParseAccessorParam(accessor.param26)
            Dim param_2727 = ScriptUtils.ParseAccessorParam(accessor.param27)
            Dim param_2827 = ScriptUtils.ParseAccessorParam(accessor.param28)
            ' Twenty-eight values. Example: fourteen 7s and fourteen 28s give 28 / (2 + 0.5) = 28
            ' / 2.5 = 11.2.
            Dim tmp_result_ = prev28_obj.HarMean(param_127, param_227, param_327, param_427, param_527, param_627, param_727, param_827, param_927, param_1027, param_1127, param_1227, param_1327, param_1427, param_1527, param_1627, param_1727, param_1827, param_1927, param_2027, param_2127, param_2227, param_2327, param_2427, param_2527, param_2627, param_2727, param_2827)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has29Params Then
            ' Twenty-nine arguments. Suffix 28 marks this branch: param_2928 is param29.
            Dim prev29_obj As Object = accessor.prev.result.Obj
            ' Offset 28 in the names: param_128 through param_2928.
            Dim param_128 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_228 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_328 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_428 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_528 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_628 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_728 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_828 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_928 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1028 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1128 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1228 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1328 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1428 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1528 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1628 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1728 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1828 = ScriptUtils.ParseAccessorParam(accessor.param18)
            Dim param_1928 = ScriptUtils.ParseAccessorParam(accessor.param19)
            Dim param_2028 = ScriptUtils.ParseAccessorParam(accessor.param20)
            Dim param_2128 = ScriptUtils.ParseAccessorParam(accessor.param21)
            Dim param_2228 = ScriptUtils.ParseAccessorParam(accessor.param22)
            Dim param_2328 = ScriptUtils.ParseAccessorParam(accessor.param23)
            Dim param_2428 = ScriptUtils.ParseAccessorParam(accessor.param24)
            Dim param_2528 = ScriptUtils.ParseAccessorParam(accessor.param25)
            Dim param_2628 = ScriptUtils.ParseAccessorParam(accessor.param26)
            Dim param_2728 = ScriptUtils.ParseAccessorParam(accessor.param27)
            Dim param_2828 = ScriptUtils.ParseAccessorParam(accessor.param28)
            Dim param_2928 = ScriptUtils.ParseAccessorParam(accessor.param29)
            ' Twenty-nine values. Example: twenty-eight 2s and one 1 give 29 / (14 + 1) = 29 / 15,
            ' about 1.933.
            Dim tmp_result_ = prev29_obj.HarMean(param_128, param_228, param_328, param_428, param_528, param_628, param_728, param_828, param_928, param_1028, param_1128, param_1228, param_1328, param_1428, param_1528, param_1628, param_1728, param_1828, param_1928, param_2028, param_2128, param_2228, param_2328, param_2428, param_2528, param_2628, param_2728, param_2828, param_2928)
            accessor.result = DoubleType.Result(tmp_result_)
            accessor.resolved = True
         ElseIf accessor.Has30Params Then
            ' Thirty arguments, the highest count handled. A step with more arguments than this
            ' reaches no branch unless one of the earlier HasNParams checks is true for it.
            Dim prev30_obj As Object = accessor.prev.result.Obj
            ' Offset 29 in the names, from param_129 for param1 to param_3029 for param30. No
            ' other branch reads as many accessor fields.
            Dim param_129 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_229 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_329 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_429 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param_529 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param_629 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param_729 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param_829 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param_929 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param_1029 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param_1129 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param_1229 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param_1329 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param_1429 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim param_1529 = ScriptUtils.ParseAccessorParam(accessor.param15)
            Dim param_1629 = ScriptUtils.ParseAccessorParam(accessor.param16)
            Dim param_1729 = ScriptUtils.ParseAccessorParam(accessor.param17)
            Dim param_1829 = ScriptUtils.ParseAccessorParam(accessor.param18)
            Dim param_1929 = ScriptUtils.ParseAccessorParam(accessor.param19)
            Dim param_2029 = ScriptUtils.ParseAccessorParam(accessor.param20)
            Dim param_2129 = ScriptUtils.ParseAccessorParam(accessor.param21)
            Dim param_2229 = ScriptUtils.ParseAccessorParam(accessor.param22)
            Dim param_2329 = ScriptUtils.ParseAccessorParam(accessor.param23)
            Dim param_2429 = ScriptUtils.ParseAccessorParam(accessor.param24)
            Dim param_2529 = ScriptUtils.ParseAccessorParam(accessor.param25)
            Dim param_2629 = ScriptUtils.ParseAccessorParam(accessor.param26)
            Dim param_2729 = ScriptUtils.ParseAccessorParam(accessor.param27)
            Dim param_2829 = ScriptUtils.ParseAccessorParam(accessor.param28)
            Dim param_2929 = ScriptUtils.ParseAccessorParam(accessor.param29)
            ' This is the last parse in the method. If it throws, all twenty-nine values parsed
            ' above are discarded and the accessor stays exactly as it was when Execute began.
            Dim param_3029 = ScriptUtils.ParseAccessorParam(accessor.param30)
            ' The longest call. The object must accept thirty positional arguments, and the
            ' order here must stay param1 through param30 to match the parses above.
            Dim tmp_result_ = prev30_obj.HarMean(param_129, param_229, param_329, param_429, param_529, param_629, param_729, param_829, param_929, param_1029, param_1129, param_1229, param_1329, param_1429, param_1529, param_1629, param_1729, param_1829, param_1929, param_2029, param_2129, param_2229, param_2329, param_2429, param_2529, param_2629, param_2729, param_2829, param_2929, param_3029)
            ' Thirty values. Example: fifteen 1s and fifteen 2s give 30 / (15 + 7.5) = 30 / 22.5,
            ' about 1.333.
            accessor.result = DoubleType.Result(tmp_result_)
            ' Marks the step done only after a thirty-argument result has been stored.
            accessor.resolved = True
         End If

         ' Returns the same value stored in accessor.result. When no branch matched, this is
         ' whatever the accessor held before, and resolved was not changed by this call.
         Return accessor.result
      End Function

   End Class
End Class
