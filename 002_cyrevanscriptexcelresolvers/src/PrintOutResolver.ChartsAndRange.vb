' Runs Excel's PrintOut method from script by passing the script call, with up to eight arguments,
' to the object held in the previous accessor's result. The charts action chooses a branch by
' argument count and converts each raw argument with ScriptUtils.ParseAccessorParam. It then calls
' PrintOut through late binding and passes the previous result on unchanged, so later calls can
' chain off the same object. The range action supplies a constructor and a CanHandle test that
' accepts a previous result when its type id matches ExcelRangeType.Id.
Imports cyrevan.script.common

Partial Public Class PrintOutResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_charts_printout
        Inherits ElementResolverAction

        ''' <summary>
        ''' Because obj is declared As Object, PrintOut and its argument list are resolved at run
        ''' time against whatever object the previous step produced. A wrong argument count or type
        ''' therefore surfaces as a run-time exception here, not at compile time.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The ElseIf chain takes the first matching count from zero to eight. For example, a
            ' script call with three arguments reaches the Has3Params branch and calls
            ' PrintOut(param1, param2, param3). A call that matches no branch leaves result and
            ' resolved untouched and falls through to the final Return.
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' With no arguments, PrintOut runs with whatever defaults the target object
                ' applies.
                obj.PrintOut()
                ' Storing the previous result rather than PrintOut's return value keeps the chain
                ' pointing at the same object, so a following accessor can act on it again.
                accessor.result = accessor.prev.result
                ' Flags the accessor as handled, so the caller can tell that this action consumed
                ' it.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' Each parameter is passed through ParseAccessorParam before the call, so PrintOut
                ' receives converted values rather than the accessor's raw parameter entries.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.PrintOut(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Arguments are positional, so param1 and param2 fill PrintOut's first two
                ' parameters in order and later ones keep their defaults.
                obj.PrintOut(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                obj.PrintOut(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                obj.PrintOut(param1, param2, param3, param4)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                obj.PrintOut(param1, param2, param3, param4, param5)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                obj.PrintOut(param1, param2, param3, param4, param5, param6)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                obj.PrintOut(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' This is the widest branch; no branch exists for more than eight arguments.
                obj.PrintOut(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' For a matched branch this is the previous step's result. Otherwise it is whatever
            ' accessor.result already held.
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_range_printout
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Hands the base class the string "range", the attributes, and the ExcelRangeType and
            ' ObjectType ids.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Checks the type id recorded on the previous step's result, not the runtime type of
            ' the wrapped object. A previous result with any other id returns False.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function
    End Class
End Class
