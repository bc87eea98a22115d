''' <summary>
''' Exposes the spreadsheet CheckSpelling call to the scripting engine for four subject kinds:
''' application, chart, range and worksheet. The class is exported through MEF as an
''' IElementResolver, and InitializeMetadata registers one nested action per subject kind. For each
''' action, CanHandle matches the type id of the previous accessor's result, and Execute branches on
''' how many arguments the script passed. Each argument goes through ScriptUtils.ParseAccessorParam
''' before a late-bound CheckSpelling call on the wrapped object. The application action wraps the
''' returned value as Boolean and the range action wraps it as Object, while the chart and worksheet
''' actions hand the previous result back unchanged so calls can chain.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class CheckSpellingResolver
	Inherits AbstractExcelResolver

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Builds the parameter metadata for each action and appends the four actions to _actions in
	''' the same order as SubjectTypeIds lists their subject types.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' The application action describes three parameters, which match the one-to-three argument
		' branches in its Execute; it has no zero-argument branch.
		Dim p As New action_application_checkspelling(script.common.ResolverActionAttributes.Default)

		Dim p1 As New script.common.ElementResolverParameter("Word", script.common.StringType.Id, False)
		p.Add(p1)
		p1 = New script.common.ElementResolverParameter("CustomDictionary", script.common.ObjectType.Id, False)
		p.Add(p1)
		p1 = New script.common.ElementResolverParameter("IgnoreUppercase", script.common.ObjectType.Id, False)
		p.Add(p1)

		' An action only takes part in resolution after it is added to _actions.
		_actions.Add(p)

		' The chart, range and worksheet actions each describe the same four parameters, which
		' line up with the up-to-four argument branches in their Execute methods.
		Dim p2_2 As New action_chart_checkspelling(script.common.ResolverActionAttributes.Default)

		Dim p1_2 As New script.common.ElementResolverParameter("CustomDictionary", script.common.ObjectType.Id, False)
		p2_2.Add(p1_2)
		p1_2 = New script.common.ElementResolverParameter("IgnoreUppercase", script.common.ObjectType.Id, False)
		p2_2.Add(p1_2)
		p1_2 = New script.common.ElementResolverParameter("AlwaysSuggest", script.common.ObjectType.Id, False)
		p2_2.Add(p1_2)
		p1_2 = New script.common.ElementResolverParameter("SpellLang", script.common.ObjectType.Id, False)
		p2_2.Add(p1_2)

		_actions.Add(p2_2)

		Dim p3 As New action_range_checkspelling(script.common.ResolverActionAttributes.Default)

		Dim p1_3 As New script.common.ElementResolverParameter("CustomDictionary", script.common.ObjectType.Id, False)
		p3.Add(p1_3)
		p1_3 = New script.common.ElementResolverParameter("IgnoreUppercase", script.common.ObjectType.Id, False)
		p3.Add(p1_3)
		p1_3 = New script.common.ElementResolverParameter("AlwaysSuggest", script.common.ObjectType.Id, False)
		p3.Add(p1_3)
		p1_3 = New script.common.ElementResolverParameter("SpellLang", script.common.ObjectType.Id, False)
		p3.Add(p1_3)

		_actions.Add(p3)

		Dim p4 As New action_worksheet_checkspelling(script.common.ResolverActionAttributes.Default)

		Dim p1_4 As New script.common.ElementResolverParameter("CustomDictionary", script.common.ObjectType.Id, False)
		p4.Add(p1_4)
		p1_4 = New script.common.ElementResolverParameter("IgnoreUppercase", script.common.ObjectType.Id, False)
		p4.Add(p1_4)
		p1_4 = New script.common.ElementResolverParameter("AlwaysSuggest", script.common.ObjectType.Id, False)
		p4.Add(p1_4)
		p1_4 = New script.common.ElementResolverParameter("SpellLang", script.common.ObjectType.Id, False)
		p4.Add(p1_4)

		_actions.Add(p4)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "CheckSpelling"
		End Get
	End Property
	''' <summary>
	''' Comma-joined list of the four subject type ids, one for each registered action.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelApplicationType.Id + "," + ExcelChartType.Id + "," + ExcelRangeType.Id + "," + ExcelWorksheetType.Id
		End Get
	End Property

	''' <summary>
	''' Boolean comes from the application action and Object from the range action; the chart and
	''' worksheet actions return the incoming subject instead.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return script.common.BooleanType.Id + "," + script.common.ObjectType.Id
		End Get
	End Property

	''' <summary>
	''' Shared so the id can be read without an instance; TypeId returns the same string.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.checkspelling"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "checkspelling"
		End Get
	End Property

	''' <summary>
	''' Handles CheckSpelling when the subject is the application object and wraps the call's return
	''' value as a Boolean result.
	''' </summary>
	Public Class action_application_checkspelling
		Inherits script.common.ElementResolverAction

		Public Sub New(ByVal attributes As script.common.ResolverActionAttributes)
			' The base constructor receives the action name, the attributes, the subject type id
			' it accepts and the result type id it produces.
			MyBase.New("application", attributes, ExcelApplicationType.Id, script.common.BooleanType.Id)
		End Sub

		''' <summary>
		''' Matching depends only on the type id of the previous element's result, so this action is
		''' chosen for application subjects and no others.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As script.common.IElementResolver, ByVal scope As script.common.Scope, ByVal context As script.common.ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' With one, two or three arguments, the matching branch passes them in order to
		''' CheckSpelling. For any other count no branch runs, accessor.resolved is left unchanged
		''' here, and whatever accessor.result already held is returned.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As script.common.IElementResolver, ByVal scope As script.common.Scope, ByVal context As script.common.ElementContext, ByVal accessor As script.common.ElementAccessor) As Object
			If accessor.Has1Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				' Each script argument is converted through ParseAccessorParam before it reaches
				' the late-bound call.
				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				' obj0 is typed as Object, so CheckSpelling is bound at run time by name and
				' argument count; a member that is missing or does not match fails only when this
				' line executes.
				Dim obj_ret As Object = obj0.CheckSpelling(obj1)

				' The raw return value is wrapped as a Boolean script result, which fits the
				' BooleanType result id given to the base constructor.
				accessor.result = script.common.BooleanType.Result(obj_ret)
				accessor.resolved = True
			ElseIf accessor.Has2Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim obj2 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim obj_ret As Object = obj0.CheckSpelling(obj1, obj2)

				accessor.result = script.common.BooleanType.Result(obj_ret)
				accessor.resolved = True
			ElseIf accessor.Has3Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim obj2 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim obj3 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param3)

				Dim obj_ret As Object = obj0.CheckSpelling(obj1, obj2, obj3)

				accessor.result = script.common.BooleanType.Result(obj_ret)
				accessor.resolved = True
			End If
			' Returns the same object that was stored in accessor.result, so the caller can read
			' the outcome either way.
			Return accessor.result
		End Function

	End Class

	''' <summary>
	''' Handles CheckSpelling on a chart; the call's return value is ignored and the chart itself
	''' stays as the result.
	''' </summary>
	Public Class action_chart_checkspelling
		Inherits script.common.ElementResolverAction

		Public Sub New(ByVal attributes As script.common.ResolverActionAttributes)
			MyBase.New("chart", attributes, ExcelChartType.Id, script.common.EmptyType.Id)
		End Sub

		''' <summary>
		''' Chooses this action only when the previous result carries the chart type id.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As script.common.IElementResolver, ByVal scope As script.common.Scope, ByVal context As script.common.ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Takes zero to four arguments. For example, a call with two arguments takes the
		''' Has2Params branch and runs CheckSpelling(obj1, obj2) after each argument has been
		''' parsed. A count above four matches no branch, and the existing accessor.result is
		''' returned.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As script.common.IElementResolver, ByVal scope As script.common.Scope, ByVal context As script.common.ElementContext, ByVal accessor As script.common.ElementAccessor) As Object
			If accessor.Has0Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				obj0.CheckSpelling()

				' Passing the previous result through lets a script keep calling members on the
				' same chart after checking spelling.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has1Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				obj0.CheckSpelling(obj1)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has2Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim obj2 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

				obj0.CheckSpelling(obj1, obj2)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has3Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim obj2 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim obj3 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param3)

				obj0.CheckSpelling(obj1, obj2, obj3)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has4Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim obj2 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim obj3 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param3)

				Dim obj4 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param4)

				obj0.CheckSpelling(obj1, obj2, obj3, obj4)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			End If
			Return accessor.result
		End Function

	End Class

	''' <summary>
	''' Handles CheckSpelling on a range and, unlike the chart and worksheet actions, keeps the
	''' value the call returns.
	''' </summary>
	Public Class action_range_checkspelling
		Inherits script.common.ElementResolverAction

		Public Sub New(ByVal attributes As script.common.ResolverActionAttributes)
			MyBase.New("range", attributes, ExcelRangeType.Id, script.common.ObjectType.Id)
		End Sub

		''' <summary>
		''' Chooses this action only when the previous result carries the range type id.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As script.common.IElementResolver, ByVal scope As script.common.Scope, ByVal context As script.common.ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelRangeType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Takes zero to four arguments and passes them in order to CheckSpelling; any other count
		''' leaves accessor.result as it was.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As script.common.IElementResolver, ByVal scope As script.common.Scope, ByVal context As script.common.ElementContext, ByVal accessor As script.common.ElementAccessor) As Object
			If accessor.Has0Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				' The call is late-bound, as in the other actions, and whatever it returns is
				' captured for the result.
				Dim obj_ret As Object = obj0.CheckSpelling()

				' The return value is wrapped as a generic Object result because the code makes no
				' assumption about its type.
				accessor.result = script.common.ObjectType.Result(obj_ret)
				accessor.resolved = True
			ElseIf accessor.Has1Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim obj_ret As Object = obj0.CheckSpelling(obj1)

				accessor.result = script.common.ObjectType.Result(obj_ret)
				accessor.resolved = True
			ElseIf accessor.Has2Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim obj2 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim obj_ret As Object = obj0.CheckSpelling(obj1, obj2)

				accessor.result = script.common.ObjectType.Result(obj_ret)
				accessor.resolved = True
			ElseIf accessor.Has3Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim obj2 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim obj3 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param3)

				Dim obj_ret As Object = obj0.CheckSpelling(obj1, obj2, obj3)

				accessor.result = script.common.ObjectType.Result(obj_ret)
				accessor.resolved = True
			ElseIf accessor.Has4Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim obj2 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim obj3 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param3)

				Dim obj4 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param4)

				Dim obj_ret As Object = obj0.CheckSpelling(obj1, obj2, obj3, obj4)

				accessor.result = script.common.ObjectType.Result(obj_ret)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function

	End Class

	''' <summary>
	''' Handles CheckSpelling on a worksheet in the same way as the chart action: the call's return
	''' value is ignored and the worksheet is passed on.
	''' </summary>
	Public Class action_worksheet_checkspelling
		Inherits script.common.ElementResolverAction

		Public Sub New(ByVal attributes As script.common.ResolverActionAttributes)
			MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, script.common.EmptyType.Id)
		End Sub

		''' <summary>
		''' Chooses this action only when the previous result carries the worksheet type id.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As script.common.IElementResolver, ByVal scope As script.common.Scope, ByVal context As script.common.ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Takes zero to four arguments, each parsed through ParseAccessorParam, and invokes
		''' CheckSpelling with the matching arity.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As script.common.IElementResolver, ByVal scope As script.common.Scope, ByVal context As script.common.ElementContext, ByVal accessor As script.common.ElementAccessor) As Object
			If accessor.Has0Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				obj0.CheckSpelling()

				' Reusing the previous result keeps the worksheet as the subject for whatever
				' comes next in the script expression.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has1Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				obj0.CheckSpelling(obj1)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has2Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim obj2 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

				obj0.CheckSpelling(obj1, obj2)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has3Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim obj2 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim obj3 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param3)

				obj0.CheckSpelling(obj1, obj2, obj3)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has4Params Then
				Dim obj0 As Object = accessor.prev.result.Obj

				Dim obj1 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim obj2 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim obj3 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param3)

				Dim obj4 As Object = script.common.ScriptUtils.ParseAccessorParam(accessor.param4)

				obj0.CheckSpelling(obj1, obj2, obj3, obj4)

				accessor.result = accessor.prev.result
				accessor.resolved = True
			End If
			' If the argument count is above four, no branch has set the result, and the existing
			' accessor.result is returned as it was.
			Return accessor.result
		End Function

	End Class

End Class
