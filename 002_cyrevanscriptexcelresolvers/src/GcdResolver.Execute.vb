Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel


Partial Public Class GcdResolver
	Inherits AbstractExcelResolver
		Partial Public Class action_worksheetfunction_gcd
			Inherits ElementResolverAction

			''' <summary>
			''' Picks the branch that matches the number of script arguments and parses that many
			''' arguments in order. It then calls Gcd on the object produced by the previous element
			''' and stores the result on the accessor. Only counts from 1 to 30 have a branch. With
			''' any other count no branch runs: nothing is parsed, Gcd is not called, result and
			''' resolved keep their values from entry, and that earlier result is returned.
			''' </summary>
			Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
				' The tests run in ascending order, and only the first one that holds is executed.
				' This is correct only while each HasNParams is true for exactly one count. If any
				' of them held for "N or more", a lower branch would take calls with more
				' arguments and silently drop the extra ones, so keep the counts disjoint when
				' adding or reordering branches.
				If accessor.Has1Params Then
					' The object Gcd is called on comes from the preceding element in the script
					' chain, not from the arguments. Both prev and prev.result must be set before
					' this step runs, because reading a member through Nothing throws, and the
					' step then leaves result and resolved unchanged.
					Dim obj = accessor.prev.result.Obj

					' Every argument is parsed before Gcd is called. If any parse throws, the
					' exception leaves Execute before Gcd runs, so neither result nor resolved is
					' written for this call.
					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					' Even a single argument goes through Gcd rather than being copied straight
					' into the result, so the stored value always comes from the worksheet
					' function. For example, the single argument 12 gives 12.
					Dim result = obj.Gcd(param1)

					' Whatever Gcd returns is wrapped as a number so later script elements treat
					' it as numeric. For example, arguments 12, 18 and 30 yield 6, stored as the
					' number 6.
					accessor.result = DoubleType.Result(result)
					' Set only after result has been assigned, so anything that checks resolved
					' can rely on result holding this call's value. If parsing or Gcd throws, this
					' line is not reached and resolved stays as it was.
					accessor.resolved = True

				ElseIf accessor.Has2Params Then
					' From here on the branches repeat the same pattern with one more argument
					' each. When changing how one branch gets the object, parses, stores or marks
					' the result, change all thirty the same way. Otherwise calls will behave
					' differently depending only on how many arguments they pass.
					Dim obj = accessor.prev.result.Obj

					' Arguments are parsed strictly from first to last. If accessor.param1 cannot
					' be parsed, the exception leaves Execute at that line and accessor.param2 is
					' never read. The error a script author sees is therefore about the earliest
					' bad argument, never a later one.
					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					' The second slot is read only because Has2Params chose this branch. Slots
					' param3 and above are not read here, so whatever they hold cannot affect a
					' two-argument call.
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					' With two arguments the order does not change the value, because the greatest
					' common divisor is symmetric: 12 and 18, or 18 and 12, both give 6. Only the
					' parse order, and so which unparsable argument fails first, depends on the
					' order.
					Dim result = obj.Gcd(param1, param2)

					' DoubleType.Result gives a new value to this accessor's own result slot. The
					' result of the preceding element, reached through accessor.prev, is only read
					' by this step, never written, so the earlier step in the chain keeps its own
					' value.
					accessor.result = DoubleType.Result(result)
					' If the same accessor runs Execute again, the flag is simply written True a
					' second time. By then the result line above has already replaced the old
					' value with the new one, so the pair still describes the latest call.
					accessor.resolved = True

				ElseIf accessor.Has3Params Then
					' The chain is read before any argument is parsed. A missing preceding result
					' is therefore reported ahead of any parse error, whatever the arguments
					' contain. Moving this line below the parsing would change which exception a
					' broken script raises first.
					Dim obj = accessor.prev.result.Obj

					' Each Dim in this branch belongs only to its ElseIf block, as Visual Basic
					' scopes variables declared inside a block. That is why obj, param1 and the
					' other names can be declared again in every branch without clashing.
					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					' The value ParseAccessorParam returns goes to Gcd as it is, with no
					' conversion in this method. Whatever type it produces for a script argument
					' must therefore be one that Gcd accepts in that position.
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					' Three arguments such as 12, 18 and 30 give 6, the largest number dividing
					' all three. A repeated value does not change the result: 12, 12 and 18 give
					' the same 6 as 12 and 18.
					Dim result = obj.Gcd(param1, param2, param3)

					' For the three arguments 8, 12 and 20, the common divisor of 8 and 12 is 4,
					' and 4 also divides 20. The stored number is therefore 4, and later elements
					' read it as a numeric value.
					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has4Params Then
					' With four arguments, Gcd still runs on the object taken from the previous
					' element. None of the four script arguments is used as the target of the
					' call, even if the first one evaluates to an object.
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					' param4 is the last slot this branch reads. Once Has4Params is true, the
					' ElseIf chain skips every later test, so Has5Params and the slots above
					' param4 are never evaluated for this call.
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					' Four arguments such as 24, 36, 60 and 84 give 12, because they are 12 times
					' 2, 3, 5 and 7, which share no common factor.
					Dim result = obj.Gcd(param1, param2, param3, param4)

					' Wrapping happens after Gcd returns. An exception thrown inside Gcd itself,
					' not only in parsing, therefore also leaves the accessor's previous result in
					' place.
					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has5Params Then
					' ElseIf stops at the first test that holds. Has5Params is read only when
					' Has1Params through Has4Params were all false, so a five-argument call runs
					' four failed tests before reaching this one.
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					' The five parsed values live only in these locals and are dropped when the
					' branch ends. The accessor keeps only the final number that Gcd produces, not
					' the parsed arguments.
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					' Five arguments such as 10, 20, 30, 40 and 50 give 10. Any argument that
					' divides all the others is itself the result, as 10 is here.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5)

					' This write replaces any earlier result, even one produced by a call with a
					' different number of arguments. The accessor holds a single result, not one
					' per argument count.
					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has6Params Then
					' Six arguments follow the same order: the object is read from the chain
					' first, then all six slots are parsed, and only then does Gcd run.
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					' Six arguments 6, 12, 18, 24, 30 and 36 are all multiples of 6, and 6 is the
					' first of them. Because no larger number divides 6, the stored result is 6.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has7Params Then
					' From seven arguments onward, adding a branch means adding one line per slot.
					' If any paramN declaration were left out, the name in the Gcd call below
					' would refer to nothing in scope and the file would not compile.
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					' Seven distinct primes such as 2, 3, 5, 7, 11, 13 and 17 have no common
					' factor greater than 1. The stored result is therefore 1, the smallest
					' positive value the call can give.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has8Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					' Eight powers of two, 8, 16, 32, 64, 128, 256, 512 and 1024, are all
					' divisible by 8, while 8 itself has no larger divisor. The stored result is
					' 8.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has9Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					' Nine arguments 9, 18, 27 and so on up to 81 are the first nine multiples of
					' 9. All of them share the factor 9, so the stored number is 9.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has10Params Then
					' Ten arguments go through the same sequence: the object from the chain, ten
					' parses in order, one Gcd call, then the result and the flag. Only the number
					' of slots differs from the branches above.
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					' The tenth argument is passed last. Because the same divisor must hold for
					' every value, one argument that shares nothing with the others, for example 7
					' beside nine even numbers, brings the result down to 1.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has11Params Then
					' An eleven-argument call reaches this test only after ten earlier Has tests
					' have each returned false.
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					' The Gcd call has exactly as many arguments as there are parse lines above
					' it. Any change to one must be matched by the other within this branch.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)

					accessor.result = DoubleType.Result(result)
					' The flag is set last within the branch, so it is True only when parsing, Gcd
					' and wrapping all finished without an exception.
					accessor.resolved = True

				ElseIf accessor.Has12Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					' Twelve arguments 12, 24, 36 and so on up to 144 are all multiples of 12, so
					' the stored number is 12. Removing the argument 12 itself would still give
					' 12, because 24 and 36 already share only 12.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has13Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					' For thirteen arguments the order of the parse lines decides which bad slot
					' fails first, but it does not change the value Gcd computes from valid ones.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has14Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					' Fourteen arguments are all passed in one call, so Gcd sees the whole list at
					' once rather than being applied in pairs by this method.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has15Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					' Fifteen arguments that are all equal, such as fifteen copies of 5, give 5.
					' When every argument is the same, that value is its own greatest common
					' divisor.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has16Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					' Sixteen parse results are handed over here. Only this branch reads param16,
					' so changes to how that slot is filled affect only calls with sixteen or more
					' arguments.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has17Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					' Seventeen arguments: Has1Params through Has16Params were all false before
					' control reached this branch.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has18Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					' Eighteen arguments, with param18 as the final value. Renumbering a slot here
					' without renumbering its Dim above would compile if the name still existed,
					' yet silently pass the wrong value.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has19Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
					' For nineteen arguments the result slot is written only after the last of the
					' nineteen parses has succeeded.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has20Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
					Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
					' Twenty arguments give 20 if they are 20, 40, 60 and so on up to 400. Each is
					' 20 times a number from 1 to 20, and those multipliers include 1, so no
					' larger common factor remains.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has21Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
					Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
					Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
					' Twenty-one arguments are passed in script order.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has22Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
					Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
					Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
					Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
					' Twenty-two arguments.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has23Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
					Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
					Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
					Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
					Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
					' Twenty-three arguments go to Gcd, following the same pattern as every other
					' branch.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has24Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
					Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
					Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
					Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
					Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
					Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
					' Twenty-four arguments, each read from its own slot from param1 to param24.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has25Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
					Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
					Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
					Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
					Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
					Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
					Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
					' Twenty-five arguments reach this point only if all twenty-five parses
					' succeeded.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has26Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
					Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
					Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
					Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
					Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
					Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
					Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
					Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
					' Twenty-six arguments.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has27Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
					Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
					Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
					Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
					Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
					Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
					Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
					Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
					Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
					' Twenty-seven arguments.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has28Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
					Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
					Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
					Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
					Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
					Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
					Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
					Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
					Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
					Dim param28 = ScriptUtils.ParseAccessorParam(accessor.param28)
					' Twenty-eight arguments go to Gcd in order.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has29Params Then
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
					Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
					Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
					Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
					Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
					Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
					Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
					Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
					Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
					Dim param28 = ScriptUtils.ParseAccessorParam(accessor.param28)
					Dim param29 = ScriptUtils.ParseAccessorParam(accessor.param29)
					' Twenty-nine arguments. This is the second-highest count that has a branch;
					' only the thirty-argument branch below follows it.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29)

					accessor.result = DoubleType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has30Params Then
					' Highest count handled. A call with more than thirty arguments falls through
					' every branch and returns the earlier result unchanged. Raising the limit
					' needs both a new HasNParams test and a Gcd call that accepts that many
					' positional arguments.
					Dim obj = accessor.prev.result.Obj

					Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
					Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
					Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
					Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
					Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
					Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
					Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
					Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
					Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
					Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
					Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
					Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param17)
					Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param18)
					Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param19)
					Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param20)
					Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param21)
					Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param22)
					Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param23)
					Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param24)
					Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param25)
					Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param26)
					Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param27)
					Dim param28 = ScriptUtils.ParseAccessorParam(accessor.param28)
					Dim param29 = ScriptUtils.ParseAccessorParam(accessor.param29)
					Dim param30 = ScriptUtils.ParseAccessorParam(accessor.param30)
					' All thirty arguments are passed positionally in parse order. paramN must
					' stay in position N so that the argument written Nth in the script is the Nth
					' value given to Gcd.
					Dim result = obj.Gcd(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29, param30)

					' As in every branch, the wrapped value replaces the accessor's earlier result
					' before the flag is set.
					accessor.result = DoubleType.Result(result)
					' After this line control reaches End If and then the shared Return below,
					' which hands back the value just stored.
					accessor.resolved = True

				End If

				' This is the same object just stored on the accessor, so the caller and later
				' readers of accessor.result see one value. When no branch matched, it is whatever
				' the accessor held before this call, possibly Nothing, and resolved was not
				' touched.
				Return accessor.result
			End Function

		End Class

	End Class
