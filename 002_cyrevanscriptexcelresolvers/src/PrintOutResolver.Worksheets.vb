' Carries out a script's PrintOut call on the object produced by the preceding step of an accessor
' chain, passing along zero to nine script arguments. Execute selects the branch for the argument
' count, converts each raw parameter with ScriptUtils.ParseAccessorParam, and invokes PrintOut
' late-bound on that object. It then hands the preceding step's result on unchanged and marks the
' accessor resolved, so any later step in the chain works on the same object rather than on
' whatever PrintOut returns. The action is nested in the partial PrintOutResolver, which inherits
' AbstractExcelResolver.
Imports cyrevan.script.common

Partial Public Class PrintOutResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheets_printout : Inherits cyrevan.script.common.ElementResolverAction
        ''' <summary>
        ''' The HasNParams checks are tested from zero upward and only the first true one runs; each
        ''' branch that runs reads accessor.prev.result.Obj, so the preceding step must already hold
        ''' a result. When no check is true, PrintOut is not called, accessor.result and
        ''' accessor.resolved keep whatever values they already had, and that existing result is
        ''' returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                ' With no script parameters, PrintOut is called with an empty argument list.
                Dim __obj As Object = accessor.prev.result.Obj
                __obj.PrintOut
                ' Whatever PrintOut returns is discarded; this step's result is the very result
                ' object of the previous step, so a chain that continues after PrintOut still
                ' addresses the same target.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim __obj As Object = accessor.prev.result.Obj
                ' Each raw parameter is converted by ScriptUtils.ParseAccessorParam before use,
                ' and the converted values are passed by position: param1 becomes PrintOut's first
                ' argument, param2 its second, and so on.
                Dim __p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                __obj.PrintOut(__p1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim __obj As Object = accessor.prev.result.Obj
                Dim __p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim __p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' With two parameters, the first and second PrintOut positions receive the parsed
                ' param1 and param2, and every later position is left out of the call.
                __obj.PrintOut(__p1, __p2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim __obj As Object = accessor.prev.result.Obj
                Dim __p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim __p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim __p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                __obj.PrintOut(__p1, __p2, __p3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim __obj As Object = accessor.prev.result.Obj
                Dim __p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim __p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim __p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim __p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                __obj.PrintOut(__p1, __p2, __p3, __p4)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim __obj As Object = accessor.prev.result.Obj
                Dim __p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim __p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim __p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim __p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim __p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                __obj.PrintOut(__p1, __p2, __p3, __p4, __p5)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim __obj As Object = accessor.prev.result.Obj
                Dim __p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim __p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim __p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim __p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim __p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim __p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                __obj.PrintOut(__p1, __p2, __p3, __p4, __p5, __p6)
                ' Every branch repeats the same fetch, convert and call steps, differing only in
                ' argument count, so a change to how the result is passed on or how resolution is
                ' flagged has to be made in all ten branches to keep them consistent.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim __obj As Object = accessor.prev.result.Obj
                Dim __p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim __p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim __p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim __p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim __p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim __p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim __p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                __obj.PrintOut(__p1, __p2, __p3, __p4, __p5, __p6, __p7)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim __obj As Object = accessor.prev.result.Obj
                Dim __p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim __p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim __p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim __p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim __p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim __p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim __p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim __p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                __obj.PrintOut(__p1, __p2, __p3, __p4, __p5, __p6, __p7, __p8)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim __obj As Object = accessor.prev.result.Obj
                Dim __p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim __p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim __p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim __p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim __p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim __p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim __p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim __p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim __p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Nine is the largest count handled; param1 through param9 fill PrintOut's first
                ' nine positions in order.
                __obj.PrintOut(__p1, __p2, __p3, __p4, __p5, __p6, __p7, __p8, __p9)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' After any branch has run, this is the previous step's result, so the caller receives
            ' the same object it supplied rather than a value produced by PrintOut.
            Return accessor.result
        End Function
    End Class
End Class
