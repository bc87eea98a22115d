' Turns script "add" calls into calls on Excel collection objects held as the previous element's
' result, then wraps what the collection returns as a typed script value. Each nested action class
' pairs a CanHandle test with an Execute. CanHandle looks only at the type id of the previous
' element's result. Execute reads that result's object, converts the accessor's raw parameters
' through ScriptUtils.ParseAccessorParam, calls Add late bound, and stores the wrapped return
' value back on the same accessor. Execute relies on the previous element already having a result,
' since it reads accessor.prev.result.Obj directly without a check.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

Partial Public Class AddResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_trendlines_add
        Inherits ElementResolverAction
        ''' <summary>
        ''' Picks a branch from the number of parameters the accessor carries, from none up to nine,
        ''' and forwards exactly that many parsed values to the trendline collection's Add. For
        ''' example, a script call with two arguments takes the Has2Params branch and becomes
        ''' prevTL.Add(param1, param2). The checks run in order and only the first true one runs.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim prevTL As Object = accessor.prev.result.Obj
                ' prevTL is typed Object, so Add is bound at run time by name and argument count.
                ' A wrong object, or a count that Add does not accept, fails here with a run-time
                ' error rather than at compile time.
                Dim result As Object = prevTL.Add()
                ' Wrapping through ExcelTrendlineType.Result tags the returned object with the
                ' trendline type id. A following action, like the CanHandle tests in this file
                ' that compare accessor.prev.result.TypeId, can then recognise it.
                accessor.result = ExcelTrendlineType.Result(result)
                ' Set only after Add has returned and the result is stored, so an exception thrown
                ' by Add leaves resolved untouched.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim prevTL As Object = accessor.prev.result.Obj
                ' Each raw parameter goes through ParseAccessorParam before use, so Add receives
                ' the parsed value rather than the accessor's stored parameter.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result As Object = prevTL.Add(param1)
                accessor.result = ExcelTrendlineType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim prevTL As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result As Object = prevTL.Add(param1, param2)
                accessor.result = ExcelTrendlineType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim prevTL As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result As Object = prevTL.Add(param1, param2, param3)
                accessor.result = ExcelTrendlineType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim prevTL As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim result As Object = prevTL.Add(param1, param2, param3, param4)
                accessor.result = ExcelTrendlineType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim prevTL As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim result As Object = prevTL.Add(param1, param2, param3, param4, param5)
                accessor.result = ExcelTrendlineType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim prevTL As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim result As Object = prevTL.Add(param1, param2, param3, param4, param5, param6)
                accessor.result = ExcelTrendlineType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim prevTL As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim result As Object = prevTL.Add(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = ExcelTrendlineType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim prevTL As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim result As Object = prevTL.Add(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = ExcelTrendlineType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim prevTL As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim result As Object = prevTL.Add(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = ExcelTrendlineType.Result(result)
                accessor.resolved = True
            End If
            ' When none of the HasNParams checks is true, no Add call is made and resolved is not
            ' touched. Whatever accessor.result already held is returned unchanged.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Adds one entry to a user access list from two script arguments, a user and an access type.
    ''' </summary>
    Public Class action_useraccesslist_add
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers the action under the name "useraccesslist". The first type id is the list
            ' type that CanHandle also tests. The second is ExcelUserAccessType, the same type
            ' Execute wraps its result in.
            MyBase.New("useraccesslist", attributes, ExcelUserAccessListType.Id, ExcelUserAccessType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts the call only when the preceding element's result carries the user access
            ' list type id; any other type id returns False.
            If accessor.prev.result.TypeId = ExcelUserAccessListType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Unlike the trendline action, no parameter count is checked here. param1 and param2 are
        ''' always read and passed as two arguments, so the call assumes the script supplied both.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevList As Object = accessor.prev.result.Obj
            Dim user As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim accessType As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Late bound like the trendline Add, so the list's Add is resolved at run time with
            ' (user, accessType) as its two arguments.
            Dim result As Object = prevList.Add(user, accessType)
            ' The returned entry is tagged as ExcelUserAccessType, so a following element sees an
            ' access entry rather than the list it came from.
            accessor.result = ExcelUserAccessType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_validation_add
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers the action under "validation", with ExcelValidationType as the type
            ' CanHandle checks and EmptyType as the second type id.
            MyBase.New("validation", attributes, ExcelValidationType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Uses the same type-id gate as the other actions: returns True only when the previous
            ' result carries ExcelValidationType.Id.
            If accessor.prev.result.TypeId = ExcelValidationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

End Class
