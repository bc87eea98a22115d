' Adapts script-level add calls on Excel collection objects to the wrapped object's own Add
' method. Each Execute reads its target from the previous accessor's result and turns accessor
' parameters into values with ScriptUtils.ParseAccessorParam. It then makes a late-bound Add call,
' stores the wrapped return value on the accessor and marks it resolved. CanHandle compares the
' previous result's type id so an action runs only against the collection type it was built for.
' Each constructor passes a name, the attributes and two type ids to ElementResolverAction, and
' the first id is the one its CanHandle tests.
Imports cyrevan.script.common

Partial Public Class AddResolver
	Inherits AbstractExcelResolver

	Partial Public Class action_formatconditions_add
		Inherits ElementResolverAction

		''' <summary>
		''' Picks a branch by parameter count, testing Has1Params through Has8Params in order and
		''' taking the first that is true. Each branch parses that many parameters and forwards them
		''' positionally to Add. If no branch matches, nothing is parsed, resolved is left as it
		''' was, and the accessor's existing result is returned unchanged.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.Has1Params Then
				' The target is typed Object, so this.Add is bound at run time; a target without
				' an Add accepting these arguments fails only when the call actually runs.
				Dim this As Object = accessor.prev.result.Obj
				Dim param1 As Object = Nothing

				param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim re As Object = this.Add(param1)
				' The return value is wrapped with ObjectType rather than a specific Excel wrapper
				' type.
				accessor.result = ObjectType.Result(re)
				accessor.resolved = True
			ElseIf accessor.Has2Params Then
				Dim this As Object = accessor.prev.result.Obj
				Dim param1 As Object = Nothing
				Dim param2 As Object = Nothing

				param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim re As Object = this.Add(param1, param2)
				accessor.result = ObjectType.Result(re)
				accessor.resolved = True
			ElseIf accessor.Has3Params Then
				Dim this As Object = accessor.prev.result.Obj
				Dim param1 As Object = Nothing
				Dim param2 As Object = Nothing
				Dim param3 As Object = Nothing

				param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				param3 = ScriptUtils.ParseAccessorParam(accessor.param3)

				Dim re As Object = this.Add(param1, param2, param3)
				accessor.result = ObjectType.Result(re)
				accessor.resolved = True
			ElseIf accessor.Has4Params Then
				Dim this As Object = accessor.prev.result.Obj
				Dim param1 As Object = Nothing
				Dim param2 As Object = Nothing
				Dim param3 As Object = Nothing
				Dim param4 As Object = Nothing

				param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				param4 = ScriptUtils.ParseAccessorParam(accessor.param4)

				Dim re As Object = this.Add(param1, param2, param3, param4)
				accessor.result = ObjectType.Result(re)
				accessor.resolved = True
			ElseIf accessor.Has5Params Then
				Dim this As Object = accessor.prev.result.Obj
				Dim param1 As Object = Nothing
				Dim param2 As Object = Nothing
				Dim param3 As Object = Nothing
				Dim param4 As Object = Nothing
				Dim param5 As Object = Nothing

				param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
				param5 = ScriptUtils.ParseAccessorParam(accessor.param5)

				Dim re As Object = this.Add(param1, param2, param3, param4, param5)
				accessor.result = ObjectType.Result(re)
				accessor.resolved = True
			ElseIf accessor.Has6Params Then
				Dim this As Object = accessor.prev.result.Obj
				Dim param1 As Object = Nothing
				Dim param2 As Object = Nothing
				Dim param3 As Object = Nothing
				Dim param4 As Object = Nothing
				Dim param5 As Object = Nothing
				Dim param6 As Object = Nothing

				param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
				param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
				param6 = ScriptUtils.ParseAccessorParam(accessor.param6)

				Dim re As Object = this.Add(param1, param2, param3, param4, param5, param6)
				accessor.result = ObjectType.Result(re)
				accessor.resolved = True
			ElseIf accessor.Has7Params Then
				Dim this As Object = accessor.prev.result.Obj
				Dim param1 As Object = Nothing
				Dim param2 As Object = Nothing
				Dim param3 As Object = Nothing
				Dim param4 As Object = Nothing
				Dim param5 As Object = Nothing
				Dim param6 As Object = Nothing
				Dim param7 As Object = Nothing

				param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
				param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
				param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
				param7 = ScriptUtils.ParseAccessorParam(accessor.param7)

				Dim re As Object = this.Add(param1, param2, param3, param4, param5, param6, param7)
				accessor.result = ObjectType.Result(re)
				accessor.resolved = True
			ElseIf accessor.Has8Params Then
				Dim this As Object = accessor.prev.result.Obj
				Dim param1 As Object = Nothing
				Dim param2 As Object = Nothing
				Dim param3 As Object = Nothing
				Dim param4 As Object = Nothing
				Dim param5 As Object = Nothing
				Dim param6 As Object = Nothing
				Dim param7 As Object = Nothing
				Dim param8 As Object = Nothing

				param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
				param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
				param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
				param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
				param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
				param8 = ScriptUtils.ParseAccessorParam(accessor.param8)

				' Eight parameters is the last branch; a count that matches none of Has1Params to
				' Has8Params falls through to the return below.
				Dim re As Object = this.Add(param1, param2, param3, param4, param5, param6, param7, param8)
				accessor.result = ObjectType.Result(re)
				accessor.resolved = True
			End If

			' Returns whatever result the accessor holds, which is its earlier value when no
			' branch ran.
			Return accessor.result
		End Function
	End Class

	Public Class action_hpagebreaks_add
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' ExcelHPageBreakType.Id is the same type whose wrapper Execute uses for the value
			' returned by Add.
			MyBase.New("hpagebreaks", attributes, ExcelHPageBreaksType.Id, ExcelHPageBreakType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Gates this action on the previous element having resolved to the horizontal
			' page-breaks collection type; any other type id gives False.
			If accessor.prev.result.TypeId = ExcelHPageBreaksType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		''' <summary>
		''' There is no parameter-count check here: exactly one parameter is parsed and passed to
		''' Add, and any further parameters on the accessor are not read.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim this As Object = accessor.prev.result.Obj

			Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

			Dim re As Object = this.Add(param1)
			' The new page break is wrapped as ExcelHPageBreakType, so later script members
			' resolve against a page break instead of a generic object.
			accessor.result = ExcelHPageBreakType.Result(re)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Partial Public Class action_hyperlinks_add
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The second type id is ObjectType.Id, whereas the page-breaks action names a specific
			' element type there.
			MyBase.New("hyperlinks", attributes, ExcelHyperlinksType.Id, ObjectType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Same gate as the page-breaks action, keyed on the hyperlinks collection type id
			' instead.
			If accessor.prev.result.TypeId = ExcelHyperlinksType.Id Then
				Return True
			Else
				Return False
			End If
		End Function
	End Class
End Class
