Imports cyrevan.script.common
Imports System.ComponentModel.Composition

Partial Public Class AndResolver
    Inherits AbstractExcelResolver

    Partial Public Class [action_worksheetfunction_and]
        Inherits ElementResolverAction

        ''' <summary>
        ''' Runs the step's AND call on the object produced by the previous step, with one to
        ''' thirty parsed arguments. The HasNParams flags are tested in ascending order, from 1
        ''' to 30, and the first true one decides the call. If two flags could be true at once,
        ''' the lower count wins and the higher-numbered parameters are silently dropped. When
        ''' no flag is true, no call is made: resolved is not touched, and whatever
        ''' accessor.result already held is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As [Object]
            ' Declared as Object, so every _this.[And](...) below is bound late, by name, at
            ' run time. A target without a matching And member fails only when the step runs,
            ' not when this file compiles, and the file only compiles with Option Strict off.
            ' The brackets around And are needed because And is a Visual Basic keyword.
            Dim _this As [Object]
            ' p1 is declared once for the whole method. p2 onward are declared inside each If
            ' block, and Visual Basic scopes them to that block, so every branch can reuse the
            ' same names without a clash. Hoisting p2 to method level would require removing
            ' the Dim in every other branch.
            Dim p1 As [Object]
            ' One argument, the first case tried. Each argument count has its own branch
            ' because the number of arguments in a call is fixed where the call is written.
            ' Gathering the parameters into an array and passing that would give And a single
            ' argument, not N.
            If (accessor.Has1Params) Then
                ' The target is the object left by the previous step. accessor.prev and its
                ' result must already be set, because a Nothing anywhere in that chain raises
                ' NullReferenceException here, before any parameter is parsed.
                _this = accessor.prev.result.Obj
                ' Raw parameters go through ParseAccessorParam one by one, in parameter order.
                ' If parsing throws, the exception leaves the method before result or resolved
                ' are assigned, so both keep their earlier values.
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The late-bound return value is wrapped by BooleanType.Result and stored on
                ' the step. The same object is also the method's return value, so the caller
                ' and the step never disagree.
                accessor.result = (BooleanType.Result(_this.[And](p1)))
                ' Set only after result has been assigned. A throw from the And call or from
                ' BooleanType.Result therefore leaves resolved as it was, never marking a step
                ' that has no stored result.
                accessor.resolved = True
                ' Returning here stops the scan, so the flags for higher counts are never read
                ' once a branch has run.
                Return accessor.result
            End If
            ' Two arguments, reached only when Has1Params was false. param1 and param2 become
            ' p1 and p2, and param3 onward are not read.
            If (accessor.Has2Params) Then
                ' Reached only after Has1Params read false, so this is the first point on this
                ' path where prev.result.Obj is read. The object captured here is the one And runs
                ' on, even if parsing the parameters below changes prev.result.
                _this = accessor.prev.result.Obj
                ' p1 is the method-level variable, but on any single run only one branch assigns
                ' it, because every branch returns. Its value never carries from one branch into
                ' another.
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' A fresh Dim inside this If block. The same name reappears in every later block,
                ' and each is a separate variable that ends with its block.
                Dim p2 As [Object]
                ' param2 is parsed only after param1 parsed without throwing, so an error in the
                ' first parameter means the second is never touched.
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Argument position follows parameter numbering: p1 is always the first
                ' argument to And, p2 the second, and so on in every branch below.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2)))
                ' Nothing in this method ever sets resolved back to False. A step marked by an
                ' earlier run stays marked even if a later run ends on the final no-flag Return.
                accessor.resolved = True
                ' Without this Return, execution would fall on to the Has3Params test. If that
                ' flag were also true, And would run a second time with three arguments and
                ' overwrite result.
                Return accessor.result
            End If
            ' Three arguments, reached only when the one- and two-argument flags were false.
            ' Example: param1..param3 become p1..p3, and the call is _this.And(p1, p2, p3).
            If (accessor.Has3Params) Then
                ' Worked case: with Has1Params and Has2Params false and Has3Params true, two flag
                ' reads have already failed before this line, and exactly three parses and one And
                ' call follow.
                _this = accessor.prev.result.Obj
                ' With the one- and two-argument flags both false, this is where p1 gets its first
                ' value on this run.
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                ' Parsing happens before the call, so all three raw values are converted even when
                ' the target turns out to have no usable And member.
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' The late binder looks up And on the run-time type of _this and matches on three
                ' arguments. When no member fits, it throws here, after p1 to p3 exist but before
                ' result changes.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3)))
                accessor.resolved = True
                ' The value returned is read back from accessor.result rather than from a local,
                ' so the caller gets exactly what was stored on the step.
                Return accessor.result
            End If
            ' Four arguments, reached only when the flags for one to three were all false.
            ' param1..param4 are parsed and passed; param5 onward are ignored.
            If (accessor.Has4Params) Then
                ' If prev.result.Obj is Nothing, this assignment still succeeds. The failure
                ' appears later, as a NullReferenceException from the late-bound And call, after
                ' all four parameters have been parsed.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                ' Worked case: if Has4Params and Has6Params were both true, this branch runs
                ' because four is tested first. Only four ParseAccessorParam calls happen, and
                ' param5 and param6 are dropped.
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' All four arguments are typed Object, so any choice between And overloads on the
                ' target is made at run time from the values ParseAccessorParam returned.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4)))
                ' Reached only if the And call and BooleanType.Result both returned normally.
                ' There is no Try block in this method, so any exception leaves Execute as it was
                ' raised, for the caller to handle.
                accessor.resolved = True
                Return accessor.result
            End If
            ' Five arguments, reached only when the flags for one to four were all false.
            ' param1..param5 are parsed and passed in order.
            If (accessor.Has5Params) Then
                ' Five flag reads precede this line on this path: Has1Params to Has4Params false,
                ' then Has5Params true.
                _this = accessor.prev.result.Obj
                ' p1 is parsed first in every branch, and the parse order is the same from one
                ' argument to thirty.
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Naming an argument here that belongs to a longer branch, such as p6, would not
                ' compile, because p6 is declared only inside the blocks for six or more
                ' arguments, so block scoping catches that slip. The outer parentheses around
                ' BooleanType.Result only group the expression and do not change what is stored.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Six arguments, reached only when the flags for one to five were all false.
            ' param7 onward are not read.
            If (accessor.Has6Params) Then
                ' Six-argument path: one read of prev.result.Obj, six parses, one And call, one
                ' store to result and one to resolved, in that order.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                ' If this parse throws, p1 to p5 are already set but are discarded with the block,
                ' and neither result nor resolved has been touched.
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' The And return value reaches BooleanType.Result typed as Object. If Result has
                ' several overloads, which one runs is also settled at run time from that value's
                ' actual type.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6)))
                ' resolved is never checked on entry. Calling Execute again on a step that already
                ' resolved repeats the parses and the And call and overwrites result.
                accessor.resolved = True
                Return accessor.result
            End If
            ' Seven arguments, reached only when the flags for one to six were all false.
            ' param1..param7 become p1..p7.
            If (accessor.Has7Params) Then
                ' Seven-argument path, reached after six false flag reads. The target is read
                ' before any parameter, so a missing prev link fails here with none of the seven
                ' parses done.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' To change how many arguments a branch passes, three things must change together:
                ' the Dim, the ParseAccessorParam line and the name in the And call.
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' The seven values sit in the call in the same order they were parsed. Swapping
                ' two names here would still compile and would hand And its arguments in other
                ' positions.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Eight arguments, reached only when the flags for one to seven were all false.
            ' param9 onward are not read.
            If (accessor.Has8Params) Then
                ' Worked case: a step with only Has8Params true passes seven false tests, then
                ' reaches this line and makes eight parses.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Each p here is declared without a value and set on the very next line, so none
                ' is read before it has been parsed.
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight arguments go to one late-bound And. A target with no And accepting eight
                ' arguments makes the late binder throw here, and the extras are not dropped.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Nine arguments, reached only when the flags for one to eight were all false.
            ' param1..param9 are parsed and passed in order.
            If (accessor.Has9Params) Then
                ' Each branch, this one included, reads prev.result.Obj itself. Nothing is shared
                ' between branches except the accessor and the method-level _this and p1.
                _this = accessor.prev.result.Obj
                ' The parse calls below run strictly one after another. None uses another's
                ' result, but any throw ends the sequence.
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' param9 is the last raw value read on this path, and its parse is the ninth
                ' ParseAccessorParam call of this run.
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Worked case: with Has9Params the first true flag, this call is _this.And(p1, p2,
                ' p3, p4, p5, p6, p7, p8, p9), and its wrapped result is stored and returned.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Ten arguments, reached only when the flags for one to nine were all false. Ten
            ' parses run before the single And call.
            If (accessor.Has10Params) Then
                ' Ten flag reads have happened by this point: nine false, then Has10Params true.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                ' If ParseAccessorParam throws for param10, the nine values already parsed are
                ' lost, and the step is left as it was before Execute started.
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Argument k here is always the parse of param k. Moving a raw value between
                ' parameter slots therefore moves it between And arguments.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10)))
                accessor.resolved = True
                ' Returning here ends the flag scan, so Has11Params through Has30Params are never
                ' read on this path.
                Return accessor.result
            End If
            ' Eleven arguments, reached only when the flags for one to ten were all false.
            ' param12 onward are not read.
            If (accessor.Has11Params) Then
                ' Eleven-argument path. The block is the ten-argument block with one more Dim and
                ' parse pair, so p1 to p10 are handled exactly as there.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                ' param11 is read only by branches with eleven or more arguments. A step that sets
                ' it but also has a lower flag true never has it parsed.
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' The late-bound call passes eleven Object values, and the binder matches them to
                ' the target's And parameters at run time, by position.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Twelve arguments, reached only when the flags for one to eleven were all false.
            ' param1..param12 become p1..p12.
            If (accessor.Has12Params) Then
                ' Worked case: a step whose first true flag is Has12Params makes twelve parse
                ' calls and one And call, for thirteen outgoing calls from this method.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                ' p12 is the last value filled before the call. Parses run strictly from 1 to 12,
                ' so an error comes from the first parameter that fails, and later ones are not
                ' attempted.
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' BooleanType.Result is applied to the late-bound result. The wrapped value, not
                ' the raw return of And, is what accessor.result holds.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Thirteen arguments, reached only when the flags for one to twelve were all
            ' false. param14 onward are not read.
            If (accessor.Has13Params) Then
                ' Reaching this line takes twelve false flag reads. Reordering the If blocks would
                ' change which count wins when a step has more than one flag set.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                ' If this parse fails, the twelve parses before it have already run, and this
                ' method does not undo them.
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Thirteen arguments in one call. Any conversion a parsed value needs to fit the
                ' target's And parameter is done by the late binder, and a value it cannot convert
                ' makes this line throw.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Fourteen arguments, reached only when the flags for one to thirteen were all
            ' false. param1..param14 are parsed and passed in order.
            If (accessor.Has14Params) Then
                ' Worked case: with Has14Params the first true flag, thirteen earlier tests were
                ' false, and the parses below run for param1 to param14.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                ' p14 closes this block's list. A p15 name used in this block would refer to
                ' nothing, since each declaration of p15 sits in a separate block.
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Argument order is the order of the names in this list, not the order of the Dim
                ' lines, though here the two agree.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Fifteen arguments, reached only when the flags for one to fourteen were all
            ' false. param16 onward are not read.
            If (accessor.Has15Params) Then
                ' _this is a local, so nothing from an earlier run of Execute is kept in it. It is
                ' filled again here for the fifteen-argument path.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                ' If ParseAccessorParam throws here, result still holds whatever the step had
                ' before, and resolved keeps its old value.
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' The late binder searches the target's public members named And for one taking
                ' fifteen arguments. If none fits, this line throws and the two assignments after
                ' it are skipped.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Sixteen arguments, reached only when the flags for one to fifteen were all
            ' false. param1..param16 become p1..p16.
            If (accessor.Has16Params) Then
                ' Sixteen-argument path: sixteen parses, then the single late-bound call, then the
                ' store and the Return.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Adding a new count between existing ones would mean copying a neighbouring
                ' block, changing its flag, and adding or removing one Dim and parse pair.
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' A Nothing returned from And is still passed through BooleanType.Result. This
                ' method adds no check of its own on the returned value.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Seventeen arguments, reached only when the flags for one to sixteen were all
            ' false. param18 onward are not read.
            If (accessor.Has17Params) Then
                ' Seventeen-argument path, reached after sixteen false flag reads. That is the
                ' number of property reads made before any work on this count starts.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' If the raw value for param17 cannot be parsed, the exception leaves before And
                ' runs, so the target is never called with a partial list.
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' The seventeen values are bound to the target's And at run time. Because nothing
                ' is checked when the file compiles, And must exist on whatever object the
                ' previous step produced.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Eighteen arguments, reached only when the flags for one to seventeen were all
            ' false. param1..param18 are parsed and passed in order.
            If (accessor.Has18Params) Then
                ' Worked case: a step with Has18Params as its first true flag parses param1
                ' through param18 here and ignores any higher parameter values.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                ' The Dim and parse pairs always come in the same sequence, so p18 is the
                ' eighteenth value fetched in this run.
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' The call is made once, however many arguments there are, and the wrapped result
                ' is written to accessor.result exactly once on this path.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18)))
                accessor.resolved = True
                ' Apart from an exception, this Return is the only exit from the eighteen-argument
                ' path.
                Return accessor.result
            End If
            ' Nineteen arguments, reached only when the flags for one to eighteen were all
            ' false. param20 onward are not read.
            If (accessor.Has19Params) Then
                ' Only one branch runs per call, so the prev.result chain is read at most once per
                ' Execute, even though each block contains its own read.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                ' If the parse below throws, p1 to p18 have been parsed for nothing. There is no
                ' partial call and no partial result.
                Dim p19 As [Object]
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' Nineteen arguments. If _this is Nothing, this is the line that fails, with a
                ' NullReferenceException from the late binder.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Twenty arguments, reached only when the flags for one to nineteen were all
            ' false. param1..param20 become p1..p20.
            If (accessor.Has20Params) Then
                ' Worked case: twenty flags are read, nineteen false and Has20Params true, and
                ' then twenty-one calls leave this method: twenty parses and one And.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 As [Object]
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                ' p20 is declared here and in each longer block. Each declaration is separate, so
                ' assigning p20 in this block has no effect on any other.
                Dim p20 As [Object]
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                ' Twenty values go to the target in one late-bound call. If the target's And
                ' declares optional parameters beyond twenty, the late binder fills them with
                ' their defaults.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Twenty-one arguments, reached only when the flags for one to twenty were all
            ' false. param22 onward are not read.
            If (accessor.Has21Params) Then
                ' Twenty-one arguments. A step must have Has1Params to Has20Params all false to
                ' land here, and any of those being true cuts the list short.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 As [Object]
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 As [Object]
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 As [Object]
                ' A step that fills param1 to param21 but whose first true flag is Has20Params
                ' never reaches this block, so param21 is not parsed.
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                ' The value from BooleanType.Result is assigned directly to accessor.result, with
                ' no local variable holding it in between.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Twenty-two arguments, reached only when the flags for one to twenty-one were all
            ' false. param1..param22 are parsed and passed in order.
            If (accessor.Has22Params) Then
                ' Worked case: Has22Params as the first true flag means twenty-one false tests,
                ' then twenty-two parses before And is called.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 As [Object]
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 As [Object]
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 As [Object]
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 As [Object]
                ' Every p in this block is assigned exactly once, on the line right after its Dim.
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                ' Twenty-two Object arguments go in position order, and the late binder compares
                ' each with the matching And parameter at run time.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22)))
                accessor.resolved = True
                ' Returning here means Has23Params to Has30Params are never evaluated on this
                ' path.
                Return accessor.result
            End If
            ' Twenty-three arguments, reached only when the flags for one to twenty-two were
            ' all false. param24 onward are not read.
            If (accessor.Has23Params) Then
                ' Twenty-three arguments. This block differs from the twenty-two-argument one only
                ' in the extra p23 pair and the longer call.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 As [Object]
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 As [Object]
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 As [Object]
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 As [Object]
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 As [Object]
                ' p23 is parsed only here and in longer branches. Shorter branches have no
                ' variable of that name in scope.
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23)))
                ' resolved is set to the literal True, and the method never stores the outcome of
                ' And into resolved.
                accessor.resolved = True
                Return accessor.result
            End If
            ' Twenty-four arguments, reached only when the flags for one to twenty-three were
            ' all false. param1..param24 become p1..p24.
            If (accessor.Has24Params) Then
                ' Worked case: with Has24Params the first true flag, twenty-three tests are false,
                ' twenty-four parses run, and the call passes p1 to p24.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 As [Object]
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 As [Object]
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 As [Object]
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 As [Object]
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 As [Object]
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                ' Removing any Dim and parse pair here except p1's would stop the call below from
                ' compiling, because the call still names that variable.
                Dim p24 As [Object]
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' The late-bound call is the only place in the branch that uses the previous
                ' step's object. The parses before it do not use _this.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Twenty-five arguments, reached only when the flags for one to twenty-four were
            ' all false. param26 onward are not read.
            If (accessor.Has25Params) Then
                ' Twenty-five arguments, reached after twenty-four false flags. Each false test
                ' before this point costs one property read on accessor.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 As [Object]
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 As [Object]
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 As [Object]
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 As [Object]
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 As [Object]
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 As [Object]
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                ' If parsing param25 throws, twenty-four values have been parsed and dropped, and
                ' this method has written nothing on the accessor.
                Dim p25 As [Object]
                p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' Twenty-five arguments go in position order to the late-bound And, and its return
                ' passes straight into BooleanType.Result.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Twenty-six arguments, reached only when the flags for one to twenty-five were
            ' all false. param1..param26 are parsed and passed in order.
            If (accessor.Has26Params) Then
                ' Twenty-six-argument path. Like every branch, it runs at most once per call,
                ' because its Return ends the method.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 As [Object]
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 As [Object]
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 As [Object]
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 As [Object]
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 As [Object]
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 As [Object]
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 As [Object]
                p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                ' p26 is the last Dim of this block, and it exists only between its declaration
                ' and the End If below.
                Dim p26 As [Object]
                p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' Worked case: twenty-six parsed values go to And as its first through
                ' twenty-sixth arguments, and the single wrapped result is stored.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Twenty-seven arguments, reached only when the flags for one to twenty-six were
            ' all false. param28 onward are not read.
            If (accessor.Has27Params) Then
                ' Reached after twenty-six false flag reads. A step with twenty-seven raw
                ' parameters needs Has27Params true and every lower flag false to get here.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 As [Object]
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 As [Object]
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 As [Object]
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 As [Object]
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 As [Object]
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 As [Object]
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 As [Object]
                p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 As [Object]
                p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                ' param27 is parsed last on this path, so a failure in it surfaces only after
                ' twenty-six successful parses.
                Dim p27 As [Object]
                p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' The target is whatever object the previous step produced, so the same step's And
                ' call can reach different members depending on what came before it.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Twenty-eight arguments, reached only when the flags for one to twenty-seven were
            ' all false. param1..param28 become p1..p28.
            If (accessor.Has28Params) Then
                ' Worked case: Has28Params as the first true flag means twenty-seven false tests,
                ' twenty-eight parses, one And call and one Return.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 As [Object]
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 As [Object]
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 As [Object]
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 As [Object]
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 As [Object]
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 As [Object]
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 As [Object]
                p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 As [Object]
                p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p27 As [Object]
                p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                ' This is the twenty-eighth pair. The p names always match the param numbers, so a
                ' block can be checked by comparing the two.
                Dim p28 As [Object]
                p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' If _this is Nothing here, the late-bound call throws NullReferenceException
                ' after all twenty-eight parses have run, and result keeps its previous value.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28)))
                accessor.resolved = True
                Return accessor.result
            End If
            ' Twenty-nine arguments, reached only when the flags for one to twenty-eight were
            ' all false. param30 is not read.
            If (accessor.Has29Params) Then
                ' Twenty-nine arguments. This block reads one fewer raw parameter than the last
                ' branch.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 As [Object]
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 As [Object]
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 As [Object]
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 As [Object]
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 As [Object]
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 As [Object]
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 As [Object]
                p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 As [Object]
                p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p27 As [Object]
                p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p28 As [Object]
                p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                ' param29 is parsed only by this branch and the thirty-argument one.
                Dim p29 As [Object]
                p29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' Twenty-nine values go into one late-bound call, and its outcome passes through
                ' BooleanType.Result before being stored, as in every branch.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29)))
                accessor.resolved = True
                ' Returning here leaves Has30Params as the only flag never read on this path.
                Return accessor.result
            End If
            ' Thirty arguments, the longest list handled and the last flag checked. It is
            ' reached only when Has1Params through Has29Params were all false. Supporting more
            ' would need a Has31Params branch, placed before the final Return.
            If (accessor.Has30Params) Then
                ' Worked case: to reach this line, Has1Params through Has29Params were all false
                ' and Has30Params true, making thirty flag reads before the target is fetched.
                _this = accessor.prev.result.Obj
                p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As [Object]
                p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As [Object]
                p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As [Object]
                p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As [Object]
                p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 As [Object]
                p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 As [Object]
                p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 As [Object]
                p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 As [Object]
                p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 As [Object]
                p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 As [Object]
                p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 As [Object]
                p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 As [Object]
                p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 As [Object]
                p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 As [Object]
                p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 As [Object]
                p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 As [Object]
                p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 As [Object]
                p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                Dim p19 As [Object]
                p19 = ScriptUtils.ParseAccessorParam(accessor.param19)
                Dim p20 As [Object]
                p20 = ScriptUtils.ParseAccessorParam(accessor.param20)
                Dim p21 As [Object]
                p21 = ScriptUtils.ParseAccessorParam(accessor.param21)
                Dim p22 As [Object]
                p22 = ScriptUtils.ParseAccessorParam(accessor.param22)
                Dim p23 As [Object]
                p23 = ScriptUtils.ParseAccessorParam(accessor.param23)
                Dim p24 As [Object]
                p24 = ScriptUtils.ParseAccessorParam(accessor.param24)
                Dim p25 As [Object]
                p25 = ScriptUtils.ParseAccessorParam(accessor.param25)
                Dim p26 As [Object]
                p26 = ScriptUtils.ParseAccessorParam(accessor.param26)
                Dim p27 As [Object]
                p27 = ScriptUtils.ParseAccessorParam(accessor.param27)
                Dim p28 As [Object]
                p28 = ScriptUtils.ParseAccessorParam(accessor.param28)
                Dim p29 As [Object]
                p29 = ScriptUtils.ParseAccessorParam(accessor.param29)
                ' param30 is parsed only in this branch, and it is the highest-numbered parameter
                ' this method ever reads.
                Dim p30 As [Object]
                p30 = ScriptUtils.ParseAccessorParam(accessor.param30)
                ' Thirty arguments in one late-bound call, with p1 through p30 in parameter
                ' order.
                accessor.result = (BooleanType.Result(_this.[And](p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30)))
                ' As in the other branches, resolved becomes True only after the thirty-argument
                ' call and the store to result have both finished.
                accessor.resolved = True
                ' This is the last branch's Return. Falling past the End If below means every flag
                ' read false.
                Return accessor.result
            End If
            ' Reached only when none of Has1Params through Has30Params is true. No And call is
            ' made and resolved is not set, so the result is whatever accessor.result held
            ' before this step ran, which may be Nothing.
            Return accessor.result
        End Function

    End Class

End Class
