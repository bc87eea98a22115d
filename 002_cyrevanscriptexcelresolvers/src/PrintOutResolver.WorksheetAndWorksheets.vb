' Adds script actions that print worksheets by calling PrintOut on the object produced by the
' previous step of an element chain. The nested worksheets action is built with the name
' "worksheets" and claims a step only when the previous result carries the worksheets type id. The
' nested worksheet action's Execute reads the previous result's object and converts each script
' argument with ScriptUtils.ParseAccessorParam. It forwards zero to nine of those arguments by
' position to PrintOut, then passes the same previous result on as its own, so the chain continues
' on the printed object.
Imports cyrevan.script.common
Imports cyrevan.script.excel

Partial Public Class PrintOutResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheets_printout
        Inherits ElementResolverAction

        ''' <summary>
        ''' Passes the name "worksheets", the attributes, ExcelWorksheetsType.Id and EmptyType.Id to
        ''' the base action; ElementResolverAction defines what these ids mean.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the preceding element resolved to the worksheets type.
        ''' Resolver, scope and context are not consulted, and any other previous type, such as a
        ''' single worksheet, gets False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

  Partial Public Class action_worksheet_printout
    Inherits ElementResolverAction

    ''' <summary>
    ''' Dispatches on the argument count reported by the Has0Params to Has9Params flags, and each
    ''' branch repeats the same pattern at a different arity. With more than nine arguments, or when
    ''' no flag is set, no branch runs: resolved is left untouched and whatever accessor.result
    ''' already held is returned.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
      If accessor.Has0Params Then
        Dim this As Object = accessor.prev.result.Obj
        ' Because the object is declared As Object, PrintOut is bound at run time against the
        ' actual object. A missing member or rejected arguments raise an exception from this call,
        ' before the result is marked resolved.
        this.PrintOut()
        ' PrintOut's return value is discarded, and the previous result passes through unchanged
        ' so the next step in the chain works on the same object.
        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf accessor.Has1Params Then
        Dim this As Object = accessor.prev.result.Obj
        ' Each raw accessor parameter is converted before the call, so PrintOut receives the
        ' converted value, not the script text.
        Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
        this.PrintOut(param1)
        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf accessor.Has2Params Then
        Dim this As Object = accessor.prev.result.Obj
        Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
        ' Arguments are positional: param1 fills PrintOut's first parameter and param2 its second,
        ' so the order written in the script is the order PrintOut receives.
        this.PrintOut(param1, param2)
        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf accessor.Has3Params Then
        Dim this As Object = accessor.prev.result.Obj
        Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
        this.PrintOut(param1, param2, param3)
        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf accessor.Has4Params Then
        Dim this As Object = accessor.prev.result.Obj
        Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
        this.PrintOut(param1, param2, param3, param4)
        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf accessor.Has5Params Then
        Dim this As Object = accessor.prev.result.Obj
        Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
        Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
        this.PrintOut(param1, param2, param3, param4, param5)
        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf accessor.Has6Params Then
        Dim this As Object = accessor.prev.result.Obj
        Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
        Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
        Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
        this.PrintOut(param1, param2, param3, param4, param5, param6)
        accessor.result = accessor.prev.result
        accessor.resolved = True
      ElseIf accessor.Has7Params Then
        Dim this As Object = accessor.prev.result.Obj
        Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
        Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
        Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
        Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
        this.PrintOut(param1, param2, param3, param4, param5, param6, param7)
        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf accessor.Has8Params Then
        Dim this As Object = accessor.prev.result.Obj
        Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
        Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
        Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
        Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
        Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
        this.PrintOut(param1, param2, param3, param4, param5, param6, param7, param8)
        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf accessor.Has9Params Then
        Dim this As Object = accessor.prev.result.Obj
        Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
        Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
        Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
        Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
        Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
        Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
        ' Nine is the highest arity handled, and this branch forwards every parsed argument in
        ' order.
        this.PrintOut(param1, param2, param3, param4, param5, param6, param7, param8, param9)
        accessor.result = accessor.prev.result
        accessor.resolved = True
      End If

      ' After any successful branch, this is the previous element's result, so the caller reads
      ' back the same object the print was issued on.
      Return accessor.result
    End Function

  End Class

End Class
