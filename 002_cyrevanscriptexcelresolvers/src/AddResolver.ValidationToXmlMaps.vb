' Maps script calls of the form collection.add(...) onto late-bound Add calls on the Excel object
' that the previous step in the accessor chain produced. Each nested action reads
' accessor.prev.result.Obj and converts each raw script parameter with
' ScriptUtils.ParseAccessorParam. It then picks the Add overload only by how many parameters the
' script supplied. CanHandle gates an action on the type id of that previous result, so the same
' add word routes to a different action per collection type. After the call the action stores a
' result in accessor.result, sets accessor.resolved, and returns the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Partial Public Class AddResolver
    Inherits AbstractExcelResolver


    Partial Public Class action_validation_add
        Inherits ElementResolverAction

        ''' <summary>
        ''' Dispatches on a parameter count from one to five. Because p0 is typed Object, p0.Add is
        ''' late bound: the overload is found at run time, so a wrong count or argument type shows
        ''' up as a runtime exception rather than a compile error.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If (accessor.Has1Params) Then
                Dim p0 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' The value returned by Add is discarded; only the call's effect on the object
                ' matters here.
                p0.Add(param1)
                ' Passing prev.result through keeps the same object and type id as the current
                ' value, so the script goes on working on the validation object rather than on
                ' anything Add returned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim p0 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                p0.Add(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has3Params) Then
                Dim p0 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

                p0.Add(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has4Params) Then
                Dim p0 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

                p0.Add(param1, param2, param3, param4)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has5Params) Then
                Dim p0 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)

                p0.Add(param1, param2, param3, param4, param5)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' With zero or more than five parameters no branch runs, resolved is left as it was,
            ' and whatever accessor.result already held is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles add on a vertical page breaks collection. The two type ids given to the base
    ''' constructor are the same ones CanHandle compares against and Execute wraps its result in.
    ''' </summary>
    Public Class action_vpagebreaks_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("vpagebreaks", attributes, ExcelVPageBreaksType.Id, ExcelVPageBreakType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Matching is on the exact type id of the previous step's result, so only a value
            ' typed as a vertical page breaks collection is handled here.
            If (accessor.prev.result.TypeId = ExcelVPageBreaksType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Takes exactly one argument whatever count the script supplied; only param1 is read, so
        ''' any further parameters are ignored.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim p0 As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim res As Object = p0.Add(param1)
            ' The page break object returned by Add becomes the chain's current value, so later
            ' accessors operate on it instead of on the collection.
            accessor.result = ExcelVPageBreakType.Result(res)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Has the same shape as the page break action, applied to a watches collection: one argument
    ''' in, the added watch out as the new current value.
    ''' </summary>
    Public Class action_watches_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("watches", attributes, ExcelWatchesType.Id, ExcelWatchType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWatchesType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim p0 As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim res As Object = p0.Add(param1)
            ' Wrapping with ExcelWatchType.Result gives later steps the watch type id, not the
            ' collection's, which decides which actions can handle the next accessor.
            accessor.result = ExcelWatchType.Result(res)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Accepts zero or one argument; a bare add call invokes the parameterless Add overload on the
    ''' workbooks object.
    ''' </summary>
    Public Class action_workbooks_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, ExcelWorkbookType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorkbooksType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' For example, add() takes this first branch and add(x) the second; any other count
            ' leaves accessor.result untouched and resolved unset by this call.
            If (accessor.Has0Params) Then
                Dim p0 As Object = accessor.prev.result.Obj

                Dim res As Object = p0.Add()
                accessor.result = ExcelWorkbookType.Result(res)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim p0 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                Dim res As Object = p0.Add(param1)
                accessor.result = ExcelWorkbookType.Result(res)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' The result type given to the base constructor is the generic ObjectType, which matches the
    ''' wrapper used in Execute, so the step after this action sees an object without a specific
    ''' Excel type id.
    ''' </summary>
    Public Class action_worksheets_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, ObjectType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Supports zero to four arguments, each branch forwarding them in script order. For
        ''' example, add(a, b) calls p0.Add with the parsed values of a and b, and the result is
        ''' wrapped as ObjectType.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim p0 As Object = accessor.prev.result.Obj

                Dim res As Object = p0.Add()
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim p0 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                Dim res As Object = p0.Add(param1)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim p0 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                Dim res As Object = p0.Add(param1, param2)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf (accessor.Has3Params) Then
                Dim p0 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

                Dim res As Object = p0.Add(param1, param2, param3)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf (accessor.Has4Params) Then
                Dim p0 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

                Dim res As Object = p0.Add(param1, param2, param3, param4)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            End If

            ' With five or more parameters no Add call happens and the existing accessor.result is
            ' returned with resolved unchanged.
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Handles add on an XML maps collection with one or two arguments, returning the new map typed
    ''' as ExcelXmlMapType so later steps can act on the map itself.
    ''' </summary>
    Public Class action_xmlmaps_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlmaps", attributes, ExcelXmlMapsType.Id, ExcelXmlMapType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelXmlMapsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Has no zero-argument branch, so add() on an XML maps collection falls through every test
        ''' and returns accessor.result as it stood.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If (accessor.Has1Params) Then
                Dim p0 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                Dim res As Object = p0.Add(param1)
                ' Every successful branch in these collection actions replaces the current value
                ' with the item that was added, unlike the validation action, which keeps its
                ' previous result.
                accessor.result = ExcelXmlMapType.Result(res)
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim p0 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                Dim res As Object = p0.Add(param1, param2)
                accessor.result = ExcelXmlMapType.Result(res)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
