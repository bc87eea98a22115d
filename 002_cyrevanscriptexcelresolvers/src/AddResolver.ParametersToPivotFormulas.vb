' Registers script actions that perform "add" on Excel collection objects for parameters,
' phonetics, pivot filters and pivot formulas. Each nested action passes its name and two type ids
' to the base constructor. CanHandle accepts a call only when the previous step's result carries
' the collection's type id. Execute then works on the object held in that same previous result. It
' parses each accessor parameter, calls Add on the object through late binding, wraps what comes
' back in the result type, and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


Partial Public Class AddResolver
	Inherits AbstractExcelResolver

        ''' <summary>
        ''' Handles "add" on a parameters collection with one or two arguments, yielding a result
        ''' typed as a single parameter.
        ''' </summary>
        Public Class action_parameters_add
            Inherits ElementResolverAction

#Region "constructor"
            Public Sub New(ByVal attributes As ResolverActionAttributes)
		' Passes the action name, the attributes and two type ids: the collection type that
		' CanHandle also checks, and the parameter type that Execute wraps its result in.
		MyBase.New("parameters", attributes, ExcelParametersType.Id, ExcelParameterType.Id)
            End Sub
#End Region

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                ' Only the type id of the previous result matters here, not the argument count. A
                ' call with zero or three arguments still passes, and Execute then matches no
                ' branch and returns accessor.result untouched without setting resolved.
                If accessor.prev.result.TypeId = ExcelParametersType.Id Then
                    Return True
                End If

                Return False
            End Function
            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' Picks the Add overload by argument count. For example, a script call with one
                ' argument takes this branch and becomes Add(param0).
                If accessor.Has1Params Then

                    ' The target is the object produced by the previous step in the chain, the
                    ' same result whose type id CanHandle tested.
                    Dim oElem As Object = accessor.prev.result.Obj
                    ' Script parameters are numbered from one, so accessor.param1 becomes param0.
                    ' Each raw parameter goes through ParseAccessorParam before it reaches Add.
                    Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                    ' oElem is typed Object, so Add is bound at run time. The number and runtime
                    ' types of the parsed arguments decide which Add overload is called.
                    Dim ret As Object = oElem.Add(param0)
                    ' Wrapping the return value gives it the parameter type id, so any later step
                    ' in the chain sees it as a single parameter and not as the collection.
                    accessor.result = ExcelParameterType.Result(ret)
                    ' Setting resolved tells the caller that this action produced the value now
                    ' held in accessor.result.
                    accessor.resolved = True
                ElseIf accessor.Has2Params Then

                    Dim oElem As Object = accessor.prev.result.Obj
                    Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                    Dim ret As Object = oElem.Add(param0, param1)
                    accessor.result = ExcelParameterType.Result(ret)
                    accessor.resolved = True
                End If

                Return accessor.result
            End Function
        End Class
        ''' <summary>
        ''' Handles "add" on a phonetics collection; this action returns no usable object.
        ''' </summary>
        Public Class action_phonetics_add
            Inherits ElementResolverAction

#Region "constructor"
            Public Sub New(ByVal attributes As ResolverActionAttributes)
                ' EmptyType.Id as the result type matches Execute, which discards Add's return
                ' value.
                MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, EmptyType.Id)
            End Sub
#End Region

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.prev.result.TypeId = ExcelPhoneticsType.Id Then
                    Return True
                End If

                Return False
            End Function
            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' There is no count check: this always reads param1 through param3 and calls the
                ' three-argument Add, whatever number the script supplied. Whatever
                ' ParseAccessorParam yields for an absent parameter is what Add receives.
                Dim oElem As Object = accessor.prev.result.Obj
                Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

                ' Any value Add returns is ignored, so a step chained after this one sees only an
                ' empty result.
                oElem.Add(param0, param1, param2)
                accessor.result = EmptyType.Result()
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
        ''' <summary>
        ''' Handles "add" on a pivot filters collection with one to eight arguments. Every branch
        ''' wraps the returned object as a single pivot filter.
        ''' </summary>
        Public Class action_pivotfilters_add
            Inherits ElementResolverAction

#Region "constructor"
            Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("pivotfilters", attributes, ExcelPivotFiltersType.Id, ExcelPivotFilterType.Id)
            End Sub
#End Region

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.prev.result.TypeId = ExcelPivotFiltersType.Id Then
                    Return True
                End If

                Return False
            End Function
            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' The branches test the counts from one upward, and each reads exactly the first N
                ' parameters. For example, three arguments fall through the first two tests, match
                ' Has3Params and call Add(param0, param1, param2).
                If accessor.Has1Params Then

                    Dim oElem As Object = accessor.prev.result.Obj
                    Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                    Dim ret As Object = oElem.Add(param0)
                    accessor.result = ExcelPivotFilterType.Result(ret)
                    accessor.resolved = True
                ElseIf accessor.Has2Params Then

                    Dim oElem As Object = accessor.prev.result.Obj
                    Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                    Dim ret As Object = oElem.Add(param0, param1)
                    accessor.result = ExcelPivotFilterType.Result(ret)
                    accessor.resolved = True
                ElseIf accessor.Has3Params Then

                    Dim oElem As Object = accessor.prev.result.Obj
                    Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

                    Dim ret As Object = oElem.Add(param0, param1, param2)
                    accessor.result = ExcelPivotFilterType.Result(ret)
                    accessor.resolved = True
                ElseIf accessor.Has4Params Then

                    ' From here on each branch repeats the same pattern with one more parsed
                    ' argument, so a new overload must be added as its own ElseIf.
                    Dim oElem As Object = accessor.prev.result.Obj
                    Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

                    Dim ret As Object = oElem.Add(param0, param1, param2, param3)
                    accessor.result = ExcelPivotFilterType.Result(ret)
                    accessor.resolved = True
                ElseIf accessor.Has5Params Then

                    Dim oElem As Object = accessor.prev.result.Obj
                    Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)

                    Dim ret As Object = oElem.Add(param0, param1, param2, param3, param4)
                    accessor.result = ExcelPivotFilterType.Result(ret)
                    accessor.resolved = True
                ElseIf accessor.Has6Params Then

                    Dim oElem As Object = accessor.prev.result.Obj
                    Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                    Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)

                    Dim ret As Object = oElem.Add(param0, param1, param2, param3, param4, param5)
                    accessor.result = ExcelPivotFilterType.Result(ret)
                    accessor.resolved = True
                ElseIf accessor.Has7Params Then

                    Dim oElem As Object = accessor.prev.result.Obj
                    Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                    Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                    Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)

                    Dim ret As Object = oElem.Add(param0, param1, param2, param3, param4, param5, param6)
                    accessor.result = ExcelPivotFilterType.Result(ret)
                    accessor.resolved = True
                ElseIf accessor.Has8Params Then

                    ' Eight arguments is the largest count handled. With more, no branch matches,
                    ' resolved stays unset and the previous accessor.result is returned.
                    Dim oElem As Object = accessor.prev.result.Obj
                    Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                    Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                    Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                    Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)

                    Dim ret As Object = oElem.Add(param0, param1, param2, param3, param4, param5, param6, param7)
                    accessor.result = ExcelPivotFilterType.Result(ret)
                    accessor.resolved = True
                End If

                ' Returns whichever result was set above. When no branch ran, this is the value
                ' accessor.result already held.
                Return accessor.result
            End Function
        End Class
        Partial Public Class action_pivotformulas_add
            Inherits ElementResolverAction

#Region "constructor"
            ''' <summary>
            ''' Handles "add" on a pivot formulas collection; the result type id is a single pivot
            ''' formula.
            ''' </summary>
            Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("pivotformulas", attributes, ExcelPivotFormulasType.Id, ExcelPivotFormulaType.Id)
            End Sub
#End Region

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                ' The same type-id test as the other actions: only a previous result typed as
                ' pivot formulas is accepted.
                If accessor.prev.result.TypeId = ExcelPivotFormulasType.Id Then
                    Return True
                End If

                Return False
            End Function
        End Class
End Class
