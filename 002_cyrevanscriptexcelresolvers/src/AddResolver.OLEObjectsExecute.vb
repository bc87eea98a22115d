' Adds an item to the collection object produced by the preceding accessor step, passing along
' anywhere from zero to eleven script arguments. Execute picks a branch by the accessor's argument
' count and converts each raw parameter with ScriptUtils.ParseAccessorParam. It then calls Add on
' accessor.prev.result.Obj with those values in the same positional order. The returned object is
' wrapped by ExcelOLEObjectType.Result and stored on the accessor, along with the resolved flag,
' for later chain steps to read. The previous step must already have produced a result whose Obj
' exposes Add before Execute runs.
Imports cyrevan.script.common

Partial Public Class AddResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_oleobjects_add
        Inherits ElementResolverAction

        ''' <summary>
        ''' Resolver, scope and context are not read here; only the accessor and its prev link
        ''' matter. If no HasNParams test holds, for example on a call with twelve arguments, no
        ''' branch runs and Add is never called. In that case resolved is left as it was, and
        ''' whatever accessor.result held beforehand is returned unchanged.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, _
                                          ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The tests run from zero arguments upward and only the first that holds is taken, so
            ' at most one Add call happens per Execute.
            If accessor.Has0Params Then
                ' With evaluates accessor.prev.result.Obj once, so the .Add inside the block goes
                ' to the object the preceding chain step produced.
                With accessor.prev.result.Obj
                    ' With no script arguments Add is called bare, leaving any defaults to the
                    ' target object.
                    Dim o = .Add()
                    ' Every branch wraps the returned object the same way, so the shape of the
                    ' stored result does not depend on the argument count. A later step can reach
                    ' it just as this step reached prev.result.Obj.
                    accessor.result = ExcelOLEObjectType.Result(o)
                    ' The resolved flag is set only after Add returns and the result is stored. An
                    ' exception from parsing or from Add therefore leaves resolved untouched.
                    accessor.resolved = True
                End With
            ElseIf accessor.Has1Params Then
                With accessor.prev.result.Obj
                    ' Each raw parameter goes through ScriptUtils.ParseAccessorParam before the
                    ' call. Nothing else converts it on this side.
                    Dim _p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    ' param1 always becomes the first positional argument. The script cannot skip
                    ' a position, so setting a later argument requires supplying all earlier ones.
                    Dim o = .Add(_p1)
                    accessor.result = ExcelOLEObjectType.Result(o)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has2Params Then
                With accessor.prev.result.Obj
                    Dim _p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim _p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    ' For a call written with two arguments, Has2Params holds, and param1 and
                    ' param2 are parsed into _p1 and _p2. Add then receives exactly those two
                    ' values, and the remaining branches are skipped.
                    Dim o = .Add(_p1, _p2)
                    accessor.result = ExcelOLEObjectType.Result(o)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has3Params Then
                With accessor.prev.result.Obj
                    Dim _p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim _p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim _p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    ' The parameters are parsed in order, param1 first, so the one-to-one
                    ' positional mapping holds however many arguments there are.
                    Dim o = .Add(_p1, _p2, _p3)
                    accessor.result = ExcelOLEObjectType.Result(o)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has4Params Then
                With accessor.prev.result.Obj
                    Dim _p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim _p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim _p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim _p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim o = .Add(_p1, _p2, _p3, _p4)
                    accessor.result = ExcelOLEObjectType.Result(o)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has5Params Then
                With accessor.prev.result.Obj
                    Dim _p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim _p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim _p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim _p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim _p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                    ' The arguments are all typed Object. Matching them to the parameters of Add
                    ' is left to the call on the target object.
                    Dim o = .Add(_p1, _p2, _p3, _p4, _p5)
                    accessor.result = ExcelOLEObjectType.Result(o)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has6Params Then
                With accessor.prev.result.Obj
                    Dim _p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim _p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim _p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim _p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim _p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                    Dim _p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                    Dim o = .Add(_p1, _p2, _p3, _p4, _p5, _p6)
                    accessor.result = ExcelOLEObjectType.Result(o)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has7Params Then
                With accessor.prev.result.Obj
                    Dim _p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim _p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim _p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim _p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim _p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                    Dim _p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                    Dim _p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                    Dim o = .Add(_p1, _p2, _p3, _p4, _p5, _p6, _p7)
                    accessor.result = ExcelOLEObjectType.Result(o)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has8Params Then
                With accessor.prev.result.Obj
                    Dim _p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim _p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim _p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim _p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim _p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                    Dim _p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                    Dim _p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                    Dim _p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                    ' Same pattern with eight arguments: the parsed values are forwarded unchanged
                    ' and in script order.
                    Dim o = .Add(_p1, _p2, _p3, _p4, _p5, _p6, _p7, _p8)
                    accessor.result = ExcelOLEObjectType.Result(o)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has9Params Then
                With accessor.prev.result.Obj
                    Dim _p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim _p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim _p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim _p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim _p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                    Dim _p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                    Dim _p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                    Dim _p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                    Dim _p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                    Dim o = .Add(_p1, _p2, _p3, _p4, _p5, _p6, _p7, _p8, _p9)
                    accessor.result = ExcelOLEObjectType.Result(o)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has10Params Then
                With accessor.prev.result.Obj
                    Dim _p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim _p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim _p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim _p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim _p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                    Dim _p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                    Dim _p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                    Dim _p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                    Dim _p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                    Dim _p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                    Dim o = .Add(_p1, _p2, _p3, _p4, _p5, _p6, _p7, _p8, _p9, _p10)
                    accessor.result = ExcelOLEObjectType.Result(o)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has11Params Then
                With accessor.prev.result.Obj
                    Dim _p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim _p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim _p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim _p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim _p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                    Dim _p6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                    Dim _p7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                    Dim _p8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                    Dim _p9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                    Dim _p10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                    Dim _p11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                    ' Eleven is the largest argument count handled. This branch parses param1
                    ' through param11 and forwards all of them positionally, like the shorter
                    ' branches.
                    Dim o = .Add(_p1, _p2, _p3, _p4, _p5, _p6, _p7, _p8, _p9, _p10, _p11)
                    accessor.result = ExcelOLEObjectType.Result(o)
                    accessor.resolved = True
                End With

            End If
            ' The caller gets the wrapped value stored on the accessor, not the raw object from
            ' Add. On an unmatched count it gets the accessor's previous result.
            Return accessor.result
        End Function

    End Class


End Class
