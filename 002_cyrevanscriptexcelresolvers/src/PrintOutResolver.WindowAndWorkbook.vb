' Resolves script print-out calls on Excel objects through two nested actions. The window action
' forwards a call with zero to eight script arguments to the PrintOut member of the object
' produced by the previous accessor. It parses each argument with ParseAccessorParam in positional
' order, wraps PrintOut's return value with ObjectType.Result and marks the accessor resolved. The
' workbook action is registered under the name "workbook" with the workbook and empty type ids,
' and its CanHandle accepts an accessor only when the previous result is a workbook. Both actions
' rely on accessor.prev already holding a result set by an earlier step in the chain.
Partial Public Class PrintOutResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_window_printout
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' Picks a branch by the number of script arguments on the accessor, testing counts from
        ''' zero upward, and only the first matching branch runs. If no HasNParams flag is true, for
        ''' example with nine arguments, no branch runs, resolved is left untouched and whatever
        ''' accessor.result already held is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.Has0Params Then

                ' The object to print is whatever the preceding element in the chain produced. No
                ' arguments are passed here, so PrintOut runs with its own defaults.
                Dim subject = accessor.prev.result.Obj

                Dim result = subject.PrintOut

                ' Wrapping the raw return value gives later steps a typed result, and setting
                ' resolved marks this step as handled.
                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim subject = accessor.prev.result.Obj
                ' Each script argument is converted on its own before the call, so param1 always
                ' maps to PrintOut's first parameter.
                Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

                Dim result = subject.PrintOut(param1)

                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has2Params Then

                Dim subject = accessor.prev.result.Obj
                Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

                ' Arguments are passed by position only. To reach PrintOut's fourth parameter, a
                ' script must supply four arguments, one for each earlier position as well.
                Dim result = subject.PrintOut(param1, param2)

                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has3Params Then

                Dim subject = accessor.prev.result.Obj
                Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)

                ' Three converted values are forwarded in the same order they were parsed.
                Dim result = subject.PrintOut(param1, param2, param3)

                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has4Params Then

                Dim subject = accessor.prev.result.Obj
                Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param4)

                Dim result = subject.PrintOut(param1, param2, param3, param4)

                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has5Params Then

                Dim subject = accessor.prev.result.Obj
                Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param5)

                ' Each branch repeats the same three steps: take the subject, parse the arguments
                ' and call PrintOut. When adding a branch, all three steps, plus setting result
                ' and resolved, must stay in step.
                Dim result = subject.PrintOut(param1, param2, param3, param4, param5)

                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has6Params Then

                Dim subject = accessor.prev.result.Obj
                Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param6)

                Dim result = subject.PrintOut(param1, param2, param3, param4, param5, param6)

                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has7Params Then

                Dim subject = accessor.prev.result.Obj
                Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param7)

                Dim result = subject.PrintOut(param1, param2, param3, param4, param5, param6, param7)

                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has8Params Then

                Dim subject = accessor.prev.result.Obj
                Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param8)

                ' Eight is the largest argument count handled. Any more than that falls through
                ' every branch.
                Dim result = subject.PrintOut(param1, param2, param3, param4, param5, param6, param7, param8)

                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            End If

            ' Returns the value stored on the accessor rather than a local variable. The caller
            ' therefore sees exactly what later chain steps will read.
            Return accessor.result
        End Function

    End Class

    Partial Public Class action_workbook_printout
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' Passes the name "workbook", the workbook type id and the empty type id to the base
        ''' constructor. ElementResolverAction defines how these values are used.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the accessor only when the previous step produced an Excel workbook. Any other
        ''' type id gives False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' The decision compares type ids only, so the arguments on the accessor play no part
            ' in it.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If

            Return False
        End Function
    End Class


End Class
