' Gives the script engine a Show action that calls Show on the object produced by the previous
' step of an element chain, passing it zero to thirty script arguments. Execute picks one branch
' by testing the accessor's HasNParams flags in order from 0 up to 30. That branch parses param1
' through paramN with ScriptUtils.ParseAccessorParam and calls Show through late binding, because
' the target is held as Object. The return value of Show is passed through BooleanType.Result and
' stored on the accessor, and the accessor is marked resolved. The accessor is the only shared
' state: it brings in the previous result and the raw parameters, and it carries the outcome out,
' so the previous step must have filled prev.result before this action runs.
Imports cyrevan.script.common

Partial Public Class ShowResolver 
    Inherits AbstractExcelResolver

	
Partial Public  Class action_dialog_show
		Inherits ElementResolverAction
		 
		''' <summary>
		''' Execute resolves one Show call for a chain step. Every value it uses comes from the
		''' accessor: the receiver from accessor.prev, the raw arguments from param1 onward, and the
		''' outcome goes back into accessor.result and accessor.resolved. At most one branch runs,
		''' chosen by the first HasNParams flag that is true. On a normal return the value is
		''' whatever accessor.result holds at the end, so callers can read it either from the return
		''' value or from the accessor.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The flags are tested in ascending order from Has0Params to Has30Params, so if more
			' than one were true the lowest count would win. This zero-argument case parses
			' nothing; it only fetches the receiver and calls Show on it.
			If (accessor.Has0Params) Then
				' The receiver is the Obj held by the previous step's result, declared As Object
				' so that the call below is late-bound. If prev or its result is Nothing this line
				' fails, and if Obj is Nothing the call fails. In both cases accessor.result and
				' resolved are left untouched.
				Dim p As Object = accessor.prev.result.Obj
				' Because p is typed Object, the Visual Basic runtime looks up a member named Show
				' on p's actual type when this line executes. If no such member accepts zero
				' arguments, the error appears at run time, not at compile time.
				Dim result As Object = p.Show()
				' The raw return of Show is not stored directly. It goes through
				' BooleanType.Result first, and the accessor keeps only the value that function
				' produces. Every branch does the same, so later steps always see values shaped by
				' the same function whatever the argument count.
				accessor.result = BooleanType.Result(result)
				' resolved is raised only after Show has returned and its result has been stored.
				' An exception from Show therefore leaves the accessor not marked resolved by this
				' method.
				accessor.resolved = True
			 ElseIf (accessor.Has1Params) Then
				' One-argument case. Each branch declares its own p, so the receiver is fetched
				' again here, with the same lookup as the zero-argument case.
				Dim p As Object = accessor.prev.result.Obj
				' ParseAccessorParam turns the accessor's raw param1 into the value actually
				' passed to Show. The parse runs before the call, so an exception raised while
				' parsing prevents Show from running at all.
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				' With one parsed value v this becomes p.Show(v). Overload selection happens at
				' run time and uses the runtime type of v, not a type fixed when the code was
				' compiled.
				Dim result As Object = p.Show(param1)
				' Same wrapping as the zero-argument case. The assignment is reached only if both
				' the parse and Show completed without throwing.
				accessor.result = BooleanType.Result(result)
				' Setting resolved last keeps the rule shared by every branch: resolved is true
				' only when a result has actually been written.
				accessor.resolved = True
			 ElseIf (accessor.Has2Params) Then
				' Two-argument case. The arguments keep their positions: param1 becomes the first
				' argument of Show and param2 the second, with no reordering or naming.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				' param2 is parsed only after param1 has been parsed successfully, so if param1
				' fails, param2 is never examined.
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				' For parsed values a and b the call is p.Show(a, b). The late binder must find a
				' Show on p's runtime type that accepts two arguments of those runtime types,
				' otherwise the call fails here.
				Dim result As Object = p.Show(param1, param2)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has3Params) Then
				' Three-argument case. Its shape matches the smaller cases with one more parse
				' added; in every branch the number of ParseAccessorParam calls equals the number
				' in the flag tested for that branch.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				' Worked example: if the script supplied three arguments and Has3Params is the
				' first true flag, param1, param2 and param3 are parsed in that order and passed
				' as the first, second and third arguments of Show.
				Dim result As Object = p.Show(param1, param2, param3)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has4Params) Then
				' Four-argument case. p is read again from accessor.prev.result.Obj; no value from
				' earlier branches carries over, because each branch's locals are scoped to that
				' branch.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				' The four parsed values go to Show by position. Whatever Show returns, including
				' Nothing, is handed to BooleanType.Result on the next line.
				Dim result As Object = p.Show(param1, param2, param3, param4)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has5Params) Then
				' Five-argument case, built the same way. Each branch calls ParseAccessorParam
				' directly rather than sharing a helper, so any change to how parameters are
				' parsed must be repeated in every branch.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				' Five positional arguments, param1 first through param5 last. The call reads
				' these already-parsed locals, so no parsing happens during the call itself.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has6Params) Then
				' Six-argument case. From here on, the branches differ only in how many parameters
				' are read; the receiver, the BooleanType.Result wrapping and the resolved flag
				' are handled identically.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				' With six parsed values, the runtime searches p's type for a Show that accepts
				' six arguments. The count comes from the accessor's flags, not from the target,
				' so a count the target's Show cannot accept fails only at run time.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has7Params) Then
				' Seven-argument case. The receiver is taken from the previous step, which must
				' already have produced its result before this action executes.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				' Example: a seven-argument call parses param1 to param7 in turn and forwards them
				' as p.Show(param1, …, param7). param8 and higher are not read in this branch,
				' even if the accessor holds values for them.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has8Params) Then
				' Eight-argument case, same pattern: one receiver lookup, eight parses, one call,
				' then the result and the resolved flag are written.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				' param8 is the last field parsed in this branch; it is parsed only if param1 to
				' param7 all parsed without throwing.
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				' The eight parsed values are passed in order. If Show throws, accessor.result
				' keeps whatever it held before this method was entered, because the assignment
				' below is never reached.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has9Params) Then
				' Nine-argument case. Each parameter field from param1 to param9 is read exactly
				' once in this branch.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				' Nine positional arguments. Every argument is typed Object here, so any
				' conversion to the parameter types of the chosen Show is left to the late binder
				' at call time.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has10Params) Then
				' Ten-argument case. The receiver lookup is repeated verbatim, and nothing checks
				' p's type before the call, so p must expose a suitable Show.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				' Worked example: ten script arguments produce ten ParseAccessorParam calls,
				' param1 to param10, followed by a single p.Show call with those ten values in the
				' same order.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has11Params) Then
				' Eleven-argument case, structured exactly like the ten-argument case plus
				' param11.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				' Eleven parsed values go to Show, and its return passes through
				' BooleanType.Result before anything is written to the accessor.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has12Params) Then
				' Twelve-argument case. Because the flags are tested from the smallest count
				' upward, this branch is reached only when Has0Params through Has11Params were all
				' false.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				' Twelve positional arguments. A parse failure in any of param1 to param12 stops
				' the branch before this call and leaves resolved unchanged.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has13Params) Then
				' Thirteen-argument case, reached only after every flag from Has0Params to
				' Has12Params tested false.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				' Thirteen parsed values, passed in the order of their numbered parameter fields.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has14Params) Then
				' Fourteen-argument case: same receiver, same parse helper, same wrapping of the
				' result.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				' Example: with fourteen script arguments, param14 is the last field read and
				' becomes the fourteenth argument of Show.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has15Params) Then
				' Fifteen-argument case. The receiver is fetched before any argument is parsed, so
				' a Nothing prev fails here before any parsing is done.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				' Fifteen parsed values. The compiler cannot check a late-bound call, so a count
				' the target does not accept shows up only when a script using fifteen arguments
				' runs.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has16Params) Then
				' Sixteen-argument case, reached only when every lower flag was false.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				' Sixteen values are passed by position to Show, then wrapped and stored as in
				' every other branch.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has17Params) Then
				' Seventeen-argument case, identical in structure to the cases above.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				' Seventeen parsed values; param1 to param17 map one-to-one onto the first through
				' seventeenth arguments of Show.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has18Params) Then
				' Eighteen-argument case. The receiver again comes from the previous chain step's
				' result.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				' Eighteen values go to Show. Any exception it throws propagates out of Execute,
				' because nothing in this method catches it.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has19Params) Then
				' Nineteen-argument case, tested only after Has0Params through Has18Params were
				' all false.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
				' Nineteen parsed values, passed in field order.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has20Params) Then
				' Twenty-argument case. Each field is parsed into its own local rather than
				' collected into an array, which is why every branch spells out each parameter.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
				Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
				' Example: twenty arguments produce twenty parse calls and one Show call with
				' twenty values; the branch then writes accessor.result and sets resolved.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has21Params) Then
				' Twenty-one-argument case, with the same structure as its neighbours.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
				Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
				Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
				' Twenty-one values are passed by position, param21 last.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has22Params) Then
				' Twenty-two-argument case; the receiver lookup and the order of the steps are
				' unchanged.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
				Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
				Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
				Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
				' Twenty-two parsed values are passed to Show. A runtime failure to find a
				' matching Show surfaces here, after all twenty-two parses have already run.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has23Params) Then
				' Twenty-three-argument case, reached only when every lower flag tested false.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
				Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
				Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
				Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
				Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
				' Twenty-three values are passed in numbered order, and the return is wrapped on
				' the next line.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has24Params) Then
				' Twenty-four-argument case, with the same pattern of one receiver, twenty-four
				' parses and one call.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
				Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
				Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
				Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
				Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
				Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
				' Twenty-four positional arguments. As in every branch, resolved is set only if
				' this call returns.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has25Params) Then
				' Twenty-five-argument case. The parses run strictly from param1 upward, so the
				' first failing field stops the rest.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
				Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
				Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
				Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
				Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
				Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
				Dim param25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
				' Twenty-five parsed values are passed by position to Show.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has26Params) Then
				' Twenty-six-argument case, structurally identical to the smaller ones.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
				Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
				Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
				Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
				Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
				Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
				Dim param25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
				Dim param26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
				' Example: twenty-six arguments give p.Show(param1, …, param26), with param26 as
				' the last argument.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has27Params) Then
				' Twenty-seven-argument case, reached only after Has0Params through Has26Params
				' were all false.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
				Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
				Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
				Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
				Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
				Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
				Dim param25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
				Dim param26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
				Dim param27 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
				' Twenty-seven values are passed in order; the result goes through
				' BooleanType.Result before it is stored.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has28Params) Then
				' Twenty-eight-argument case; the receiver again comes from
				' accessor.prev.result.Obj.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
				Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
				Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
				Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
				Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
				Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
				Dim param25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
				Dim param26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
				Dim param27 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
				Dim param28 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
				' Twenty-eight parsed values, matched to the arguments of Show by position only.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has29Params) Then
				' Twenty-nine-argument case, with the same structure as its neighbours.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
				Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
				Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
				Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
				Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
				Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
				Dim param25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
				Dim param26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
				Dim param27 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
				Dim param28 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
				Dim param29 As Object = ScriptUtils.ParseAccessorParam(accessor.param29)
				' Twenty-nine values are passed to Show; any exception propagates without setting
				' resolved.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			 ElseIf (accessor.Has30Params) Then
				' Thirty-argument case, the largest count this method handles, tested last in the
				' chain.
				Dim p As Object = accessor.prev.result.Obj
				Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
				Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
				Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
				Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
				Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
				Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
				Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
				Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
				Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
				Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
				Dim param16 As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
				Dim param17 As Object = ScriptUtils.ParseAccessorParam(accessor.param17)
				Dim param18 As Object = ScriptUtils.ParseAccessorParam(accessor.param18)
				Dim param19 As Object = ScriptUtils.ParseAccessorParam(accessor.param19)
				Dim param20 As Object = ScriptUtils.ParseAccessorParam(accessor.param20)
				Dim param21 As Object = ScriptUtils.ParseAccessorParam(accessor.param21)
				Dim param22 As Object = ScriptUtils.ParseAccessorParam(accessor.param22)
				Dim param23 As Object = ScriptUtils.ParseAccessorParam(accessor.param23)
				Dim param24 As Object = ScriptUtils.ParseAccessorParam(accessor.param24)
				Dim param25 As Object = ScriptUtils.ParseAccessorParam(accessor.param25)
				Dim param26 As Object = ScriptUtils.ParseAccessorParam(accessor.param26)
				Dim param27 As Object = ScriptUtils.ParseAccessorParam(accessor.param27)
				Dim param28 As Object = ScriptUtils.ParseAccessorParam(accessor.param28)
				Dim param29 As Object = ScriptUtils.ParseAccessorParam(accessor.param29)
				' param30 is the highest-numbered field this method ever reads.
				Dim param30 As Object = ScriptUtils.ParseAccessorParam(accessor.param30)
				' Thirty parsed values, param1 through param30, are passed in order. No Else
				' follows, so when none of Has0Params to Has30Params is true, no branch runs at
				' all.
				Dim result As Object = p.Show(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29, param30)
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			End If
			' Reached on every path that completes normally. When no flag was true, nothing was
			' written, so this returns whatever accessor.result already held and leaves resolved
			' as it was.
			Return accessor.result
		End Function
	End Class
End Class
