' Turns a script's printout call into a call on the object that the preceding accessor step
' produced. The range action reads that prior result, converts up to eight accessor parameters
' with ScriptUtils.ParseAccessorParam, passes them in order to the object's PrintOut method, and
' stores the wrapped return value on the accessor. The sheets action accepts a prior result only
' when its type is the sheets collection type, so it relies on the earlier step having set that
' type id.
Imports cyrevan.script.common

Partial Public Class PrintOutResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_range_printout
        Inherits ElementResolverAction
        ''' <summary>
        ''' Branches on how many parameters the accessor carries. Each branch repeats the same steps
        ''' with one more argument, so a change to one path has to be made in all nine.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target As Object
            If accessor.Has0Params Then
                ' Because target is declared As Object, PrintOut is bound at run time. A missing
                ' method or mismatched arguments therefore show up as an exception from this call,
                ' not as a compile error.
                target = accessor.prev.result.Obj
                Dim handle = target.PrintOut()
                ' The raw return value of PrintOut is wrapped with ObjectType.Result so that later
                ' steps read it through accessor.result like any other value. Setting resolved
                ' marks this step as done.
                accessor.result = ObjectType.Result(handle)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim handle = target.PrintOut(p1)
                accessor.result = ObjectType.Result(handle)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim handle = target.PrintOut(p1, p2)
                accessor.result = ObjectType.Result(handle)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim handle = target.PrintOut(p1, p2, p3)
                accessor.result = ObjectType.Result(handle)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim handle = target.PrintOut(p1, p2, p3, p4)
                accessor.result = ObjectType.Result(handle)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim handle = target.PrintOut(p1, p2, p3, p4, p5)
                accessor.result = ObjectType.Result(handle)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim handle = target.PrintOut(p1, p2, p3, p4, p5, p6)
                accessor.result = ObjectType.Result(handle)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim handle = target.PrintOut(p1, p2, p3, p4, p5, p6, p7)
                accessor.result = ObjectType.Result(handle)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                target = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim handle = target.PrintOut(p1, p2, p3, p4, p5, p6, p7, p8)
                accessor.result = ObjectType.Result(handle)
                accessor.resolved = True
            End If
            ' If none of the Has*Params checks matched, nothing above runs. The accessor.result
            ' value is then returned unchanged, and resolved is left as it was.
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_sheets_printout
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Registers the action under the name "sheets", passing the sheets type id and the
            ' empty type id as the two type arguments of the base constructor.
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a prior result whose TypeId equals ExcelSheetsType.Id is accepted. Any other
            ' type makes this return False, so the action is not chosen for that result.
            If accessor.prev.result.TypeId = ExcelSheetsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

End Class
