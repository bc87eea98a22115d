Imports cyrevan.script.common

Partial Public Class CountIfsResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_countifs
        Inherits ElementResolverAction

        ''' <summary>
        ''' Runs the spreadsheet's COUNTIFS on the object left by the previous step, using
        ''' between 2 and 30 script arguments, and stores the count in accessor.result. Only one
        ''' branch runs. With a count no branch accepts, such as 0 or 1 arguments, nothing is
        ''' called: result keeps whatever it held on entry, resolved is not set here, and that
        ''' earlier result is what gets returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The checks run from 2 upwards, and ElseIf stops at the first one that is true.
            ' So if more than one HasNParams could be true at once, the smaller count wins.
            ' Each branch passes a fixed number of arguments, so supporting another count
            ' means adding its own ElseIf with its own CountIfs call.
            If accessor.Has2Params Then
                ' The object to count on comes from the previous step's result. It is read
                ' before any argument is parsed. If prev or prev.result is Nothing, the step
                ' fails on this line and nothing is parsed.
                Dim obj = accessor.prev.result.Obj
                ' Arguments are parsed one by one, in order, param1 first. All of them are
                ' parsed before CountIfs runs. If any ParseAccessorParam call throws, CountIfs
                ' is not called, and result and resolved stay as they were.
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' v2 keeps whatever type ParseAccessorParam gives it and reaches CountIfs without
                ' any conversion in this method. So a condition can arrive as text with an
                ' operator, such as ">5", or as a bare value, such as 5. COUNTIFS reads a bare
                ' value as a test for equality with that value.
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Arguments reach CountIfs in the order the script gave them, and COUNTIFS
                ' reads them as range and condition pairs, so here v1 is the range and v2 its
                ' condition. For example, a range holding 3, 7, 9 and 2 with the condition
                ' ">5" gives a count of 2. Only param1 and param2 are read in this branch;
                ' higher-numbered params are not consulted.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2))
                ' resolved is set only after result has been assigned. So when parsing or
                ' CountIfs throws, this method does not mark the step resolved.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' Each branch reads prev.result.Obj inside its own block. When no branch is taken,
                ' the previous step is not touched, so a missing prev cannot throw for 0 or 1
                ' arguments. Here prev is read only after Has2Params has returned False.
                Dim obj = accessor.prev.result.Obj
                ' The locals v1 to v3 are declared inside this ElseIf block, so they do not clash
                ' with the locals of the same names in the other branches. Each block builds its
                ' own set from the accessor, starting again at param1.
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With three values, v1 and v2 form the same first pair as in the two-value
                ' branch. The only difference in this block is the extra value read from param3
                ' and passed at the end of the call.
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' param3 is parsed like the others, with nothing between the calls to inspect its
                ' value or kind. That holds even though it has no partner after it.
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' An odd count leaves the last range without a condition. This method never
                ' checks that the count is even; for 3, and every odd count up to 29, the
                ' values go through as given and the spreadsheet decides how to treat them.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3))
                ' Because resolved is written last, a caller that finds resolved set after this
                ' branch also finds, in result, the count this branch computed from v1, v2 and v3.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' Four values are the smallest even count above two, so this is the first branch
                ' where two conditions apply at once. Reaching it means Has2Params and Has3Params
                ' both returned False.
                Dim obj = accessor.prev.result.Obj
                ' v1 is the first range. Its size sets the number of positions that COUNTIFS
                ' walks, and every later range is compared position by position against it.
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' v4 is the condition for the range in v3. A condition can use the COUNTIFS
                ' wildcards. With "a*", a second range holding "apple", "pear" and "avocado"
                ' matches the first and third positions only.
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Two pairs: v1 with v2, and v3 with v4. A position is counted only when both
                ' conditions hold at that position. For example, if the first range holds 6,
                ' 2, 8 and the second holds "x", "x", "y", then ">5" with "x" counts 1.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4))
                ' If CountIfs returns normally, the step is marked resolved even when the count is
                ' 0. Nothing in this method treats a zero count differently from any other result.
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' Five values give two complete pairs, v1 with v2 and v3 with v4, and leave v5
                ' alone at the end. Reaching this block means the checks for two, three and four
                ' values all returned False.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' param5 has no partner, yet it is parsed and passed like any other argument. The
                ' method does not look at its value before the call.
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' The count from CountIfs goes through DoubleType.Result, and whatever that
                ' returns is stored as the step's result. This method keeps no other copy of the
                ' raw count.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5))
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' Six values make three pairs. For example, take ranges A, B and C with the
                ' conditions ">=10", "x" and "<>". Since "<>" matches any non-blank cell, a
                ' position counts only when A is at least 10, B equals x and C is not empty.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Passing the same range in two pairs, once with ">0" and once with "<10", tests
                ' for a value between the two limits. Over the values 5, 12 and 0, that gives a
                ' count of 1, because only 5 passes both conditions.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6))
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' Seven values are three full pairs plus v7. With this branch, a script that gives
                ' seven arguments still reaches CountIfs rather than falling through to the bare
                ' return with its old result.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' v7 is the last value parsed in this branch. param8 and the params above it are
                ' not read here, even if the accessor holds values for them.
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7))
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                ' Eight values make four pairs: v1 with v2, v3 with v4, v5 with v6 and v7 with v8.
                ' Each added pair can only remove positions from the count, so this count can be
                ' no larger than one that uses only the first three pairs.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' A condition of "" matches blank cells in its range. So a pair can also require a
                ' column to be empty at the positions being counted.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8))
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                ' Nine values are four pairs and a trailing v9. The object is read first, exactly
                ' as in the smaller branches, so a missing previous step fails here before any of
                ' the nine values is parsed.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' The nine values go to CountIfs in one call, with v9 last. Nothing in this branch
                ' checks how many values are present or whether they make whole pairs.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9))
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                ' This block is reached only after the nine earlier checks, Has2Params through
                ' Has10Params' predecessors Has2Params to Has9Params, have all been evaluated and
                ' returned False.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments make five pairs. Pair k is v(2k-1) with v(2k), so the fifth
                ' pair is v9 with v10. Keeping this order matters, because swapping a range
                ' and its condition changes what is counted.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10))
                ' Once this line runs, control goes straight to the shared return. No later check,
                ' such as Has11Params, is evaluated, even if it would also be true.
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' Eleven values are five pairs, v1 with v2 through v9 with v10, and a leftover
                ' v11.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' All eleven values go into one call, so the count is not built up pair by pair.
                ' If the call throws, no partial count is left in result.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11))
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                ' Twelve values give six pairs. Pair k uses v(2k-1) and v(2k), so for k = 6 that
                ' is v11 with v12, and for k = 1 it is v1 with v2.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' A condition may start with one of the operators =, <>, <, >, <= or >=. A value
                ' with no operator is treated as =. So v12 as "<=100" counts values up to and
                ' including 100.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12))
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                ' Thirteen values are six pairs and v13. As in every branch, prev.result.Obj is
                ' read before param1, so parsing begins only after the object has been found.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' In a condition, "?" matches any single character and "*" matches any run of
                ' characters. A "~" before either one makes it literal, so "~?" matches only a
                ' real question mark.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13))
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                ' Fourteen values make seven pairs, and the seventh is v13 with v14. Reaching this
                ' block means twelve earlier checks all returned False.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' A position adds to the count only if all seven conditions hold there. If one
                ' condition never matches anywhere, say over 100 rows, the result is 0 no matter
                ' what the other six match.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14))
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                ' Fifteen values are seven pairs and v15.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' param15 is read last here. The fifteen values are parsed in one straight run
                ' with no checks between the calls, so a value that comes back as Nothing is
                ' passed on to CountIfs as it is.
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15))
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                ' Sixteen values make eight pairs, the last being v15 with v16. The locals in this
                ' block exist only here, so editing this list does not affect any other branch.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' COUNTIFS compares text conditions without regard to letter case, so "x" and "X"
                ' select the same cells. Differences in case between two scripts therefore do not
                ' change the count.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16))
                accessor.resolved = True
            ElseIf accessor.Has17Params Then
                ' Seventeen values are eight pairs and v17. This block runs only when Has2Params
                ' through Has16Params have all returned False.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' v17 has no partner. The call below still receives all seventeen values in order,
                ' with v17 in the last position.
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17))
                accessor.resolved = True
            ElseIf accessor.Has18Params Then
                ' Eighteen values make nine pairs, and the ninth is v17 with v18.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' Every range passed to COUNTIFS must have the same shape as the first, for
                ' example ten rows by one column each. If the ranges differ in size, COUNTIFS
                ' reports an error instead of a count.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18))
                accessor.resolved = True
            ElseIf accessor.Has19Params Then
                ' Nineteen values are nine pairs and v19.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim v19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' This argument list is the eighteen-value list with v19 added at the end. When
                ' editing any one branch, keep the names in the call in the same order as the Dim
                ' lines above it.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18, v19))
                accessor.resolved = True
            ElseIf accessor.Has20Params Then
                ' Twenty values make ten pairs, and the tenth is v19 with v20.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim v19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim v20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' With ten pairs and ranges of 500 rows, COUNTIFS tests each of the 500 positions
                ' against all ten conditions. It returns how many positions pass every one, so the
                ' count lies between 0 and 500.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18, v19, v20))
                accessor.resolved = True
            ElseIf accessor.Has21Params Then
                ' Twenty-one values are ten pairs and v21. Nineteen earlier checks have to return
                ' False before this block is reached.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim v19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim v20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim v21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' Adding an argument to this branch means adding both a Dim line above and a name
                ' in this call. Each local appears exactly once in the call, in order from v1 to
                ' v21.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18, v19, v20, v21))
                accessor.resolved = True
            ElseIf accessor.Has22Params Then
                ' Twenty-two values make eleven pairs, and the eleventh is v21 with v22.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim v19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim v20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim v21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim v22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' If two pairs test the same range with conditions that cannot both hold, such as
                ' ">5" and "<3", no position passes, and the stored count is 0.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18, v19, v20, v21, v22))
                accessor.resolved = True
            ElseIf accessor.Has23Params Then
                ' Twenty-three values are eleven pairs and v23.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim v19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim v20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim v21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim v22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim v23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' obj is used only for this one call. The method does not store it on the
                ' accessor, so later steps see the count in result, not the object it was computed
                ' on.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18, v19, v20, v21, v22, v23))
                accessor.resolved = True
            ElseIf accessor.Has24Params Then
                ' Twenty-four values make twelve pairs, and the twelfth is v23 with v24.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim v19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim v20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim v21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim v22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim v23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim v24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' A condition that is an operator with nothing after it, such as "=", matches
                ' empty cells. A pair built this way counts only the positions where that range is
                ' blank.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18, v19, v20, v21, v22, v23, v24))
                accessor.resolved = True
            ElseIf accessor.Has25Params Then
                ' Twenty-five values are twelve pairs and v25. Reaching this block means
                ' twenty-three earlier checks, Has2Params to Has24Params, all returned False.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim v19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim v20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim v21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim v22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim v23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim v24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim v25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' The twenty-five values keep script order in the call. The trailing v25 sits in
                ' the last position, just as the trailing values do in the other odd branches.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18, v19, v20, v21, v22, v23, v24, v25))
                accessor.resolved = True
            ElseIf accessor.Has26Params Then
                ' Twenty-six values make thirteen pairs, and the thirteenth is v25 with v26.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim v19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim v20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim v21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim v22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim v23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim v24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim v25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim v26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Because the conditions are combined with AND, adding the thirteenth pair to the
                ' twelve before it can lower the count or leave it unchanged, but it cannot raise
                ' it.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18, v19, v20, v21, v22, v23, v24, v25, v26))
                accessor.resolved = True
            ElseIf accessor.Has27Params Then
                ' Twenty-seven values are thirteen pairs and v27.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim v19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim v20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim v21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim v22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim v23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim v24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim v25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim v26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim v27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18, v19, v20, v21, v22, v23, v24, v25, v26, v27))
                accessor.resolved = True
            ElseIf accessor.Has28Params Then
                ' Twenty-eight values make fourteen pairs, and the fourteenth is v27 with v28.
                ' Pair k uses v(2k-1) and v(2k): for k = 14 that is 27 and 28.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim v19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim v20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim v21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim v22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim v23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim v24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim v25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim v26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim v27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim v28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' For example, fourteen pairs over ranges of 20 rows each, where only rows 3 and
                ' 11 meet all fourteen conditions, give a stored count of 2.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18, v19, v20, v21, v22, v23, v24, v25, v26, v27, v28))
                accessor.resolved = True
            ElseIf accessor.Has29Params Then
                ' Twenty-nine values are fourteen pairs and v29. This is the largest odd count any
                ' branch accepts.
                Dim obj = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim v19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim v20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim v21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim v22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim v23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim v24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim v25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim v26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim v27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim v28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim v29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' This call has the most values of any odd branch, with v29 last. Its result is
                ' stored the same way as in every other branch.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18, v19, v20, v21, v22, v23, v24, v25, v26, v27, v28, v29))
                accessor.resolved = True
            ElseIf accessor.Has30Params Then
                ' This is the largest count handled here, 15 range and condition pairs. There
                ' is no branch above 30, so a step none of these checks accept falls through
                ' to the return without calling CountIfs.
                Dim obj = accessor.prev.result.Obj
                ' v1 is the range of the first of fifteen pairs. The ranges are v1, v3 and so on
                ' up to v29, and the conditions are v2, v4 and so on up to v30.
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim v10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim v11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim v12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim v13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim v14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim v15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim v16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim v17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim v18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim v19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim v20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim v21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim v22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim v23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim v24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim v25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim v26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim v27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim v28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim v29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 is the highest-numbered param this method reads. A value stored in any
                ' param beyond it is not parsed by any branch.
                Dim v30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' All thirty values go to CountIfs in script order. The result is stored and
                ' the step marked resolved only after this call returns.
                accessor.result = DoubleType.Result(obj.CountIfs(v1, v2, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12, v13, v14, v15, v16, v17, v18, v19, v20, v21, v22, v23, v24, v25, v26, v27, v28, v29, v30))
                ' After this line, control leaves the If block. Has30Params is the last check, so
                ' the only assignment to resolved left after this point belongs to none of the
                ' branches, and the method moves straight to the return.
                accessor.resolved = True
            End If

            ' This returns the same value stored on the accessor, so the caller and any later
            ' step read one result. When no branch ran, it is the value result held on entry.
            Return accessor.result
        End Function

    End Class
End Class
