Imports cyrevan.script.common
Imports cyrevan.script.excel.resolver

Partial Public Class ImProductResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_improduct
        Inherits ElementResolverAction

        ''' <summary>
        ''' Runs the spreadsheet's complex-number product for one to thirty arguments and stores it
        ''' as a text result on the accessor. The object whose ImProduct is called comes from the
        ''' previous element in the chain, not from this resolver. Each argument count has its own
        ''' branch because every branch passes a fixed list of arguments. Supporting a thirty-first
        ''' argument would need another branch plus a matching HasNParams test and paramN member.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The tests run from one argument upward and the first one that matches wins. So each
            ' HasNParams test must match exactly N arguments. If a test matched N or more, a
            ' longer call would be taken by an earlier branch and silently lose its trailing
            ' arguments. Adding or reordering branches must keep this ascending order and that
            ' exactness.
            If accessor.Has1Params() Then
                ' The target is read before any argument is parsed. The previous element must
                ' already hold a result here, otherwise this lookup fails and no argument is
                ' touched.
                Dim obj = accessor.prev.result.Obj
                ' Argument numbering is offset by one: accessor.param1 feeds param0,
                ' accessor.param2 feeds param1, and so on in every branch. Each raw argument goes
                ' through ParseAccessorParam before the call, so ImProduct never sees the unparsed
                ' accessor parameters.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' ImProduct is resolved on the object held by the previous result. With one
                ' argument, the product of a single complex number is that number itself. If this
                ' call throws, neither result nor resolved is assigned and the exception leaves
                ' Execute.
                Dim result = obj.ImProduct(param0)
                ' The product is wrapped as a text result, matching the spreadsheet function,
                ' which returns complex numbers as text. For example, "3+4i" times "5-3i" is 15 -
                ' 9i + 20i + 12, which gives 27+11i.
                accessor.result = StringType.Result(result)
                ' Resolved is set only after result has been stored, so a resolved accessor always
                ' carries the result of this call. This order is the same in every branch below.
                accessor.resolved = True
            ElseIf accessor.Has2Params() Then
                ' Exactly two arguments: accessor.param1 and param2 become param0 and param1, in
                ' the same order.
                Dim obj = accessor.prev.result.Obj
                ' The accessor's slots are read from param1 upward in every branch, so each
                ' local's name is one below the slot it came from. Keep that offset when editing a
                ' branch, or a factor is dropped or read twice.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Both values are parsed and held in locals before ImProduct runs. If parsing
                ' accessor.param2 fails, no product is computed and neither accessor.result nor
                ' resolved is written. With "1+2i" and "3+4i", the call below gives 3 + 4i + 6i +
                ' 8i², which is -5+10i.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)

                ' Arguments are passed in the order they were written. Mathematically the order
                ' does not change a complex product, but the parsed values are kept in position
                ' anyway.
                Dim result = obj.ImProduct(param0, param1)
                ' The Return at the end of Execute reads accessor.result, so this wrapped product
                ' is exactly what a two-argument call hands back to its caller.
                accessor.result = StringType.Result(result)
                ' Only this assignment marks the accessor as done. A branch that stored a result
                ' but skipped this line would return a value while the accessor still reported
                ' itself unresolved.
                accessor.resolved = True
            ElseIf accessor.Has3Params() Then
                ' Exactly three arguments: accessor.param1 to param3 become param0 to param2.
                Dim obj = accessor.prev.result.Obj
                ' Three slots are read, accessor.param1 through param3. No higher slot is touched
                ' in this branch.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Each local must be fed from its own slot. Suppose this line read accessor.param1
                ' again: the inputs 2, 3 and 5 would give 2·2·5 = 20 instead of 30, and no error
                ' would be raised.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' This is the last parse in the branch, so all three values already exist when
                ' ImProduct is called. The call receives finished values, not the accessor's
                ' slots.
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)

                ' With "i" in all three positions the product is i·i·i = i²·i = -1·i, so the
                ' result is -i.
                Dim result = obj.ImProduct(param0, param1, param2)
                ' Only the returned product is wrapped and stored. The parsed locals are not kept
                ' on the accessor and go out of scope when the branch ends.
                accessor.result = StringType.Result(result)
                ' The same closing pair runs as in the other branches, result first and then
                ' resolved, so code that checks resolved finds the three-argument product already
                ' in place.
                accessor.resolved = True
            ElseIf accessor.Has4Params() Then
                ' Exactly four arguments: accessor.param1 to param4 become param0 to param3.
                Dim obj = accessor.prev.result.Obj
                ' Each of the four slots gets its own ParseAccessorParam call and its own local,
                ' so a value parsed from one slot is never reused for another.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' accessor.param4 is the highest slot this branch reads. Whether a fifth slot is
                ' in use is settled by the Has4Params test that guards this branch, not by
                ' anything here.
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)

                ' Four copies of "1+i" show the squaring pattern. (1+i)² = 1 + 2i + i² = 2i, and
                ' (2i)² = 4i² = -4, so the result is -4.
                Dim result = obj.ImProduct(param0, param1, param2, param3)
                ' StringType.Result receives the value ImProduct returned with no conversion in
                ' between. This method does no formatting of its own, so any text layout of the
                ' number comes from those two calls.
                accessor.result = StringType.Result(result)
                ' Nothing in Execute sets resolved back to False. Once any branch finishes, the
                ' flag stays set as far as this method is concerned.
                accessor.resolved = True
            ElseIf accessor.Has5Params() Then
                ' Exactly five arguments: accessor.param1 to param5 become param0 to param4.
                ' Parsing runs left to right, so a failure on one argument stops the branch before
                ' ImProduct is called.
                Dim obj = accessor.prev.result.Obj
                ' Reading starts at accessor.param1 again. The five slot reads appear in slot
                ' order, and that is also the order in which the factors reach ImProduct.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' This is the middle factor of five. As the third local it is passed third,
                ' matching its place in the written call.
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' accessor.param5 feeds param4, the fifth and last factor. The branch reads no
                ' further slot.
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)

                ' Five factors of 2, a complex number whose imaginary part is zero, multiply to
                ' 2·2·2·2·2 = 32.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4)
                ' If StringType.Result throws, resolved stays as it was, because the flag is
                ' assigned only on the next line.
                accessor.result = StringType.Result(result)
                ' After this the If block ends and control falls through to the single Return. No
                ' branch returns early.
                accessor.resolved = True
            ElseIf accessor.Has6Params() Then
                ' Exactly six arguments: accessor.param1 to param6 become param0 to param5.
                Dim obj = accessor.prev.result.Obj
                ' Six slot reads follow the five-argument pattern plus accessor.param6. Keeping
                ' the lines in slot order makes a missed or repeated slot easy to see.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' This is the sixth and final parse: accessor.param6 becomes param5.
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)

                ' Six factors of "1+i". Since (1+i)² = 2i, the product is (2i)³ = 8i³ = -8i.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5)
                ' Storing the result before setting the flag means resolved is never True while
                ' accessor.result still holds the value it had when Execute began.
                accessor.result = StringType.Result(result)
                ' This closes the six-argument case. Once a branch has run, the remaining ElseIf
                ' tests are not evaluated.
                accessor.resolved = True
            ElseIf accessor.Has7Params() Then
                ' Exactly seven arguments: accessor.param1 to param7 become param0 to param6.
                Dim obj = accessor.prev.result.Obj
                ' All seven slots, accessor.param1 to param7, are parsed. This happens even when
                ' an early value would already make the product zero, because the multiplying
                ' happens only inside ImProduct.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' accessor.param7 is read here and becomes param6, the seventh factor.
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)

                ' i to the seventh power: since i⁴ = 1, i⁷ = i³ = -i.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6)
                ' The wrapped product replaces whatever accessor.result held when Execute was
                ' entered. Nothing is merged with the old value.
                accessor.result = StringType.Result(result)
                ' Setting the flag is the last statement of the branch. A throw in parsing, in
                ' ImProduct or in StringType.Result leaves resolved as it was on entry.
                accessor.resolved = True
            ElseIf accessor.Has8Params() Then
                ' Exactly eight arguments: accessor.param1 to param8 become param0 to param7.
                Dim obj = accessor.prev.result.Obj
                ' This is the eight-argument case. The offset still holds, so accessor.param8
                ' feeds param7 at the end of the list.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' This is the last of eight parses. If this line read accessor.param7 instead, the
                ' seventh value would be passed twice and the eighth silently dropped.
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)

                ' Eight factors of "1+i". Since (1+i)² = 2i, the product is (2i)⁴ = 16i⁴ = 16, a
                ' purely real result.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7)
                ' Even a purely real product such as 16 goes through StringType.Result, so every
                ' branch stores the same kind of result object.
                accessor.result = StringType.Result(result)
                ' The flag is set only on the path where all eight parses, the call and the wrap
                ' returned normally.
                accessor.resolved = True
            ElseIf accessor.Has9Params() Then
                ' Exactly nine arguments: accessor.param1 to param9 become param0 to param8.
                Dim obj = accessor.prev.result.Obj
                ' Nine slots are read from accessor.param1 upward. A call with nine arguments
                ' reaches this test only after the one- to eight-argument tests have all failed.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' accessor.param9 feeds param8. Nothing above param9 is read here.
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)

                ' i to the ninth power: since i⁸ = 1, the result is i⁹ = i.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8)
                ' The product is wrapped without any rounding or range check in this method. Any
                ' limit on its size or precision belongs to ImProduct.
                accessor.result = StringType.Result(result)
                ' The flag is set only after the store on the line above, as in every shorter
                ' branch. It records that some branch finished, not which one.
                accessor.resolved = True
            ElseIf accessor.Has10Params() Then
                ' Exactly ten arguments: accessor.param1 to param10 become param0 to param9.
                Dim obj = accessor.prev.result.Obj
                ' The ten-argument branch starts here. From here on each case differs from the one
                ' before only by one more slot read and one more argument in the call.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' accessor.param10 becomes param9, the tenth and last factor.
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)

                ' The ten-argument call needs the matching ten-value overload or late-bound
                ' signature on the target. Each branch depends on the target accepting exactly its
                ' own count.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9)
                ' Ten factors of "1-i": (1-i)² = 1 - 2i + i² = -2i, so the product is (-2i)⁵ =
                ' -32i⁵ = -32i.
                accessor.result = StringType.Result(result)
                ' The flag is set only on the path where all ten parses and the call returned
                ' normally.
                accessor.resolved = True
            ElseIf accessor.Has11Params() Then
                ' Exactly eleven arguments: accessor.param1 to param11 become param0 to param10.
                Dim obj = accessor.prev.result.Obj
                ' Eleven reads follow. Their order is fixed by the source lines, with no loop over
                ' slots, so each line has to name its own slot.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' accessor.param11 feeds param10, the final factor of this branch.
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)

                ' i to the eleventh power: i⁸ = 1, so i¹¹ = i³ = -i.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                ' This is the value the Return at the end of Execute hands back for an
                ' eleven-argument call.
                accessor.result = StringType.Result(result)
                ' The branch is marked resolved only after its eleven-argument result is in place.
                accessor.resolved = True
            ElseIf accessor.Has12Params() Then
                ' Exactly twelve arguments: accessor.param1 to param12 become param0 to param11.
                Dim obj = accessor.prev.result.Obj
                ' Twelve slot reads, accessor.param1 through param12, run one after another before
                ' any arithmetic happens.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' accessor.param12 becomes param11, the highest slot read in this branch.
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)

                ' Twelve factors of "1+i" give (2i)⁶ = 64i⁶ = 64·(-1) = -64.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
                ' The real result -64 in that example is wrapped exactly as a product with an
                ' imaginary part would be.
                accessor.result = StringType.Result(result)
                ' Result first, flag second, as in every branch. Reversing these two would let
                ' resolved be True while accessor.result still held the previous value.
                accessor.resolved = True
            ElseIf accessor.Has13Params() Then
                ' Exactly thirteen arguments: accessor.param1 to param13 become param0 to param12.
                Dim obj = accessor.prev.result.Obj
                ' Thirteen reads begin here. Every argument is parsed, including any that will
                ' turn out to be zero.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' accessor.param13 feeds param12.
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)

                ' A single zero factor anywhere among the thirteen makes the whole product 0, yet
                ' all thirteen slots have still been parsed above.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)
                ' A zero product is stored like any other. Nothing here treats a zero result as
                ' missing.
                accessor.result = StringType.Result(result)
                ' The flag is set regardless of the product's value, so a resolved accessor may
                ' carry 0.
                accessor.resolved = True
            ElseIf accessor.Has14Params() Then
                ' Exactly fourteen arguments: accessor.param1 to param14 become param0 to param13.
                Dim obj = accessor.prev.result.Obj
                ' Fourteen slot reads, accessor.param1 through param14.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' This is the fourteenth read: accessor.param14 becomes param13.
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)

                ' Fourteen factors of "1+i" give (2i)⁷ = 128i⁷ = 128·(-i) = -128i.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13)
                ' The product overwrites accessor.result. The fourteen parsed locals are discarded
                ' when the branch ends.
                accessor.result = StringType.Result(result)
                ' The flag is set only on the path where fourteen parses and the call all
                ' completed.
                accessor.resolved = True
            ElseIf accessor.Has15Params() Then
                ' Exactly fifteen arguments: accessor.param1 to param15 become param0 to param14.
                Dim obj = accessor.prev.result.Obj
                ' Fifteen reads, one per slot from accessor.param1 to param15, each with its own
                ' local.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' accessor.param15 becomes param14, the fifteenth factor.
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)

                ' Powers of i repeat every four, so i¹⁵ = i¹²·i³ = 1·(-i) = -i.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14)
                ' The wrapped product becomes this accessor's result and the value Execute
                ' returns.
                accessor.result = StringType.Result(result)
                ' The flag is set after the store, as in every branch.
                accessor.resolved = True
            ElseIf accessor.Has16Params() Then
                ' Exactly sixteen arguments: accessor.param1 to param16 become param0 to param15.
                Dim obj = accessor.prev.result.Obj
                ' Sixteen slot reads start here. The branch makes sixteen separate
                ' ParseAccessorParam calls before ImProduct.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' accessor.param16 feeds param15, the last factor in this branch.
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)

                ' Sixteen factors of "1+i" give (2i)⁸ = 256i⁸ = 256.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15)
                ' The real result 256 in that example is stored through the same wrapper as any
                ' complex product.
                accessor.result = StringType.Result(result)
                ' The branch is marked resolved only once its product is stored.
                accessor.resolved = True
            ElseIf accessor.Has17Params() Then
                ' Exactly seventeen arguments: accessor.param1 to param17 become param0 to
                ' param16.
                Dim obj = accessor.prev.result.Obj
                ' Seventeen reads follow, accessor.param1 through param17, in slot order.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' accessor.param17 becomes param16.
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)

                ' A complex product does not depend on factor order, so sixteen factors of 1 and
                ' one "3-4i" give 3-4i wherever that factor sits.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16)
                ' The returned product is wrapped and stored as the accessor's result.
                accessor.result = StringType.Result(result)
                ' The flag is set only after a normal return from the call and the wrap above.
                accessor.resolved = True
            ElseIf accessor.Has18Params() Then
                ' Exactly eighteen arguments: accessor.param1 to param18 become param0 to param17.
                Dim obj = accessor.prev.result.Obj
                ' Eighteen slot reads begin. A call reaches this test only after seventeen earlier
                ' HasNParams tests failed.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' accessor.param18 feeds param17, the eighteenth factor.
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)

                ' i¹⁸: 18 leaves remainder 2 when divided by 4, so i¹⁸ = i² = -1.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17)
                ' The product replaces any earlier accessor.result.
                accessor.result = StringType.Result(result)
                ' The accessor is marked resolved after the eighteen-argument result is stored.
                accessor.resolved = True
            ElseIf accessor.Has19Params() Then
                ' Exactly nineteen arguments: accessor.param1 to param19 become param0 to param18.
                Dim obj = accessor.prev.result.Obj
                ' Nineteen reads, from accessor.param1 through param19.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' accessor.param19 becomes param18.
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param19)

                ' i¹⁹: 19 leaves remainder 3 when divided by 4, so the result is i³ = -i.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18)
                ' This stored value is what Execute returns for nineteen arguments.
                accessor.result = StringType.Result(result)
                ' The flag follows the store, as in every other branch.
                accessor.resolved = True
            ElseIf accessor.Has20Params() Then
                ' Exactly twenty arguments: accessor.param1 to param20 become param0 to param19.
                Dim obj = accessor.prev.result.Obj
                ' Twenty slot reads follow in order. Twenty calls to ParseAccessorParam must all
                ' succeed before the product is computed.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' accessor.param20 feeds param19, the twentieth factor.
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param20)

                ' Twenty factors of "1+i" give (2i)¹⁰ = 1024·i¹⁰ = 1024·(-1) = -1024, so the
                ' magnitude doubles with each pair of factors.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19)
                ' The product, however large, is passed to the wrapper unchanged by this method.
                accessor.result = StringType.Result(result)
                ' The branch marks the accessor resolved only after the twenty-argument product is
                ' stored.
                accessor.resolved = True
            ElseIf accessor.Has21Params() Then
                ' Exactly twenty-one arguments: accessor.param1 to param21 become param0 to
                ' param20.
                Dim obj = accessor.prev.result.Obj
                ' Twenty-one reads begin here, from accessor.param1 upward.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' accessor.param21 becomes param20.
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param21)

                ' i²¹: 21 leaves remainder 1 when divided by 4, so the product is i.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20)
                ' The wrapped product becomes the accessor's result.
                accessor.result = StringType.Result(result)
                ' The flag is set after the store.
                accessor.resolved = True
            ElseIf accessor.Has22Params() Then
                ' Exactly twenty-two arguments: accessor.param1 to param22 become param0 to
                ' param21.
                Dim obj = accessor.prev.result.Obj
                ' Twenty-two slot reads follow, each feeding the local one number below it.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' accessor.param22 feeds param21.
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param22)

                ' Twenty-two factors of "-1" multiply to 1, because an even count of -1 factors
                ' cancels in pairs.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21)
                ' The product is stored on the accessor for the final Return.
                accessor.result = StringType.Result(result)
                ' The branch is marked resolved once its result is stored.
                accessor.resolved = True
            ElseIf accessor.Has23Params() Then
                ' Exactly twenty-three arguments: accessor.param1 to param23 become param0 to
                ' param22.
                Dim obj = accessor.prev.result.Obj
                ' Twenty-three reads, accessor.param1 through param23.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' accessor.param23 becomes param22, the last factor.
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param23)

                ' Twenty-three factors of "-1" give -1, since an odd count leaves one unpaired -1.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22)
                ' The returned product overwrites accessor.result.
                accessor.result = StringType.Result(result)
                ' The flag is set only after the store.
                accessor.resolved = True
            ElseIf accessor.Has24Params() Then
                ' Exactly twenty-four arguments: accessor.param1 to param24 become param0 to
                ' param23.
                Dim obj = accessor.prev.result.Obj
                ' Twenty-four slot reads begin. Each parsed value stays in its own local until the
                ' call.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' accessor.param24 feeds param23.
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param24)

                ' i²⁴: 24 is a multiple of 4, so the product is 1.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23)
                ' The result of 1 in that example is wrapped and stored like any other product.
                accessor.result = StringType.Result(result)
                ' The branch is marked resolved after its result is in place.
                accessor.resolved = True
            ElseIf accessor.Has25Params() Then
                ' Exactly twenty-five arguments: accessor.param1 to param25 become param0 to
                ' param24.
                Dim obj = accessor.prev.result.Obj
                ' Twenty-five reads follow, accessor.param1 to param25.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' accessor.param25 becomes param24.
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param25)

                ' i²⁵: 25 leaves remainder 1 when divided by 4, so the result is i.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24)
                ' The wrapped product becomes what Execute returns.
                accessor.result = StringType.Result(result)
                ' The flag follows the store, as in every branch.
                accessor.resolved = True
            ElseIf accessor.Has26Params() Then
                ' Exactly twenty-six arguments: accessor.param1 to param26 become param0 to
                ' param25.
                Dim obj = accessor.prev.result.Obj
                ' Twenty-six slot reads begin, in slot order.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' accessor.param26 feeds param25, the twenty-sixth factor.
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param26)

                ' i²⁶: 26 leaves remainder 2 when divided by 4, so the product is -1.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25)
                ' The product replaces any value accessor.result held on entry.
                accessor.result = StringType.Result(result)
                ' The branch is marked resolved after the store.
                accessor.resolved = True
            ElseIf accessor.Has27Params() Then
                ' Exactly twenty-seven arguments: accessor.param1 to param27 become param0 to
                ' param26.
                Dim obj = accessor.prev.result.Obj
                ' Twenty-seven reads, one ParseAccessorParam call per slot.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' accessor.param27 becomes param26.
                Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param27)

                ' i²⁷: 27 leaves remainder 3 when divided by 4, so the result is -i.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26)
                ' The wrapped product is stored for the Return at the end of Execute.
                accessor.result = StringType.Result(result)
                ' The flag is set only after the store.
                accessor.resolved = True
            ElseIf accessor.Has28Params() Then
                ' Exactly twenty-eight arguments: accessor.param1 to param28 become param0 to
                ' param27.
                Dim obj = accessor.prev.result.Obj
                ' Twenty-eight slot reads begin. A call reaches this test only after twenty-seven
                ' earlier tests failed.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' accessor.param28 feeds param27.
                Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param28)

                ' i²⁸: 28 is a multiple of 4, so the product is 1.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27)
                ' The product is stored as the accessor's result.
                accessor.result = StringType.Result(result)
                ' The branch is marked resolved once the store is done.
                accessor.resolved = True
            ElseIf accessor.Has29Params() Then
                ' Exactly twenty-nine arguments: accessor.param1 to param29 become param0 to
                ' param28.
                Dim obj = accessor.prev.result.Obj
                ' Twenty-nine reads follow, accessor.param1 through param29.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' accessor.param29 becomes param28, the twenty-ninth factor.
                Dim param28 = ScriptUtils.ParseAccessorParam(accessor.param29)

                ' i²⁹: 29 leaves remainder 1 when divided by 4, so the result is i.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28)
                ' The wrapped product becomes this accessor's result.
                accessor.result = StringType.Result(result)
                ' The flag is set after the store, as in the shorter branches.
                accessor.resolved = True
            ElseIf accessor.Has30Params() Then
                ' Thirty arguments is the last branch and the upper limit of the function. Here
                ' accessor.param1 to param30 become param0 to param29.
                Dim obj = accessor.prev.result.Obj
                ' Thirty slot reads begin. This branch makes the most ParseAccessorParam calls of
                ' any, and all thirty must return before ImProduct runs.
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim param17 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim param18 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim param19 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim param20 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim param21 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim param22 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim param23 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim param24 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim param25 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim param26 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim param27 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim param28 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' accessor.param30 feeds param29. This is the highest slot any branch of Execute
                ' reads.
                Dim param29 = ScriptUtils.ParseAccessorParam(accessor.param30)

                ' This is the longest call: thirty parsed values, param0 through param29, passed
                ' in written order.
                Dim result = obj.ImProduct(param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15, param16, param17, param18, param19, param20, param21, param22, param23, param24, param25, param26, param27, param28, param29)
                ' Thirty factors of 2 multiply to 2³⁰ = 1073741824. This method stores the product
                ' through the wrapper without checking its size.
                accessor.result = StringType.Result(result)
                ' This is the last place resolved is set. For argument counts outside one to
                ' thirty, the flag is left exactly as the caller passed it in.
                accessor.resolved = True
            End If
            ' With no arguments or more than thirty, no branch runs. Then resolved is left as it
            ' was, and whatever accessor.result already held is returned unchanged.
            Return accessor.result
        End Function

    End Class


End Class
