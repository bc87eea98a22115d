' Exposes Excel protection to the script engine as a resolver exported for composition. It covers
' three kinds of subject: charts, workbooks and worksheets. InitializeMetadata fills the inherited
' _actions list with one nested action per kind, and each action names its optional parameters. At
' run time an action's CanHandle matches the type id of the previous element's result, and its
' Execute parses each supplied argument with ScriptUtils.ParseAccessorParam. Execute then calls
' Protect on the wrapped object with those arguments in position order, hands the same previous
' result forward and marks the accessor resolved.
Imports cyrevan.script.common

''' <summary>
''' The export contract is the IElementResolver interface, so a composition container importing that
''' contract can pick up this class.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class ProtectResolver : Inherits AbstractExcelResolver 

	''' <summary>
	''' Fills the inherited _actions list with three actions, in chart, workbook and worksheet
	''' order, which is the same order as the ids joined in SubjectTypeIds. All 24 parameters (5
	''' chart, 3 workbook, 16 worksheet) are registered with ObjectType.[Id] and False as their
	''' second and third arguments.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
	  ' The local is typed as the base ElementResolverAction so it can be rebound to the workbook
	  ' and worksheet actions below. Each of the three constructors receives 0 as its attributes
	  ' value.
	  Dim action As ElementResolverAction = New action_chart_protect(0)

		' Chart parameters are listed in the order in which action_chart_protect passes arguments
		' to Protect: Password, DrawingObjects, Contents, Scenarios, UserInterfaceOnly. Execute
		' never looks at these names, so the Nth script argument always fills the Nth slot.
		Dim param1 As New ElementResolverParameter("Password", ObjectType.[Id], False)
		action.Add(param1)	
		
		Dim param2 As New ElementResolverParameter("DrawingObjects", ObjectType.[Id], False)
		action.Add(param2)		
		
		Dim param3 As New ElementResolverParameter("Contents", ObjectType.[Id], False)
		action.Add(param3)		
		
		Dim param4 As New ElementResolverParameter("Scenarios", ObjectType.[Id], False)
		action.Add(param4)		
		
		Dim param5 As New ElementResolverParameter("UserInterfaceOnly", ObjectType.[Id], False)
		action.Add(param5)		
		
		' After this Add the chart action is left alone: the next statement rebinds the local, so
		' the following Add calls attach to the workbook action.
		_actions.Add(action)			
		
		' Workbook gets three parameters, Password, Structure and Windows, which matches the
		' three-argument ceiling in action_workbook_protect.Execute.
		action = New action_workbook_protect(0)
		
'ActiveWorkbook.Protect Password:="123", Structure:=True, Windows:=False

		param1 = New ElementResolverParameter("Password", ObjectType.[Id], False)
		' param1 to param3 are reused locals from the chart block, and each one is rebound to a
		' new ElementResolverParameter, so the chart action keeps its own instances.
		action.Add(param1)	
		
		param2 = New ElementResolverParameter("Structure", ObjectType.[Id], False)
		action.Add(param2)	
		
		param3 = New ElementResolverParameter("Windows", ObjectType.[Id], False)
		action.Add(param3)	
		
		_actions.Add(action)	
		
		
		' Worksheet lists the same five leading parameters as the chart, then eleven Allow flags.
		' The sixteen in all match the highest argument count that
		' action_worksheet_protect.Execute handles.
		action = New action_worksheet_protect(0)
		
     'Sheets(1).Protect Password:="123", DrawingObjects:=True, Contents:=True, Scenarios:=True, _
       'AllowFormattingCells:=True, AllowFormattingColumns:=True, AllowFormattingRows:=True, _
       'AllowInsertingColumns:=True, AllowInsertingRows:=True, AllowInsertingHyperlinks:=True, _
       'AllowDeletingColumns:=True, AllowDeletingRows:=True, AllowSorting:=True, _
       'AllowFiltering:=True, AllowUsingPivotTables:=True
		
		param1 = New ElementResolverParameter("Password", ObjectType.[Id], False)
		action.Add(param1)	
		
		param2 = New ElementResolverParameter("DrawingObjects", ObjectType.[Id], False)
		action.Add(param2)		
		
		param3 = New ElementResolverParameter("Contents", ObjectType.[Id], False)
		action.Add(param3)		
		
		param4 = New ElementResolverParameter("Scenarios", ObjectType.[Id], False)
		action.Add(param4)		
		
		param5 = New ElementResolverParameter("UserInterfaceOnly", ObjectType.[Id], False)
		action.Add(param5)

		' From param6 on these are new locals with inferred type. Their order has to stay in step
		' with the positional order Execute uses, because reordering the names here would not
		' change which value lands where.
		Dim param6 = New ElementResolverParameter("AllowFormattingCells", ObjectType.[Id], False)
		action.Add(param6)	
		
		Dim param7 = New ElementResolverParameter("AllowFormattingColumns", ObjectType.[Id], False)
		action.Add(param7)	
		
		Dim param8 = New ElementResolverParameter("AllowFormattingRows", ObjectType.[Id], False)
		action.Add(param8)	
		
		Dim param9 = New ElementResolverParameter("AllowInsertingColumns", ObjectType.[Id], False)
		action.Add(param9)	
		
		Dim param10 = New ElementResolverParameter("AllowInsertingRows", ObjectType.[Id], False)
		action.Add(param10)	
		
		Dim param11 = New ElementResolverParameter("AllowInsertingHyperlinks", ObjectType.[Id], False)
		action.Add(param11)	
		
		Dim param12 = New ElementResolverParameter("AllowDeletingColumns", ObjectType.[Id], False)
		action.Add(param12)	
		
		Dim param13 = New ElementResolverParameter("AllowDeletingRows", ObjectType.[Id], False)
		action.Add(param13)	
		
		Dim param14 = New ElementResolverParameter("AllowSorting", ObjectType.[Id], False)
		action.Add(param14)	
		
		Dim param15 = New ElementResolverParameter("AllowFiltering", ObjectType.[Id], False)
		action.Add(param15)	
		
		Dim param16 = New ElementResolverParameter("AllowUsingPivotTables", ObjectType.[Id], False)
		action.Add(param16)			
		
		' Adds the worksheet action last, completing the three entries that CanHandle chooses
		' between by subject type id.
		_actions.Add(action)			

	End Sub

	
	''' <summary>
	''' The resolver's name is the same word as the method each action calls on the wrapped object.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Protect"
		End Get
	End Property
	
	''' <summary>
	''' A comma-joined list of three ids with no spaces, one for each action's subject type. Keep it
	''' in step with the actions registered in InitializeMetadata when a kind is added or removed.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelChartType.Id + "," + ExcelWorkbookType.Id + "," + ExcelWorksheetType.Id 
		End Get	
	End Property

	
	''' <summary>
	''' Declares EmptyType as the result type, the same id that each nested action passes as the
	''' last argument of its base constructor.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String 
		Get 
			Return EmptyType.Id
		End Get
	End Property	
	
	''' <summary>
	''' Shared so the key "excel.protect" can be read without an instance. TypeId returns it, which
	''' keeps the static and instance ids identical.
	''' </summary>
	Public Overloads Shared ReadOnly Property Id() As String
		Get
			Return "excel.protect"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return ProtectResolver.Id
		End Get
	End Property		
	
	''' <summary>
	''' The key is a single string; a lowercase "protect" is the only key returned.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String 
		Get
			Return "protect"
		End Get
	End Property
	
	
	''' <summary>
	''' Chart action that calls Protect with zero to five arguments, one ElseIf branch for each
	''' count.
	''' </summary>
	Public Class action_chart_protect : Inherits ElementResolverAction 
		
		Sub New(ByVal attributes As ResolverActionAttributes)
			' Registers under the name "chart", with the chart type as subject and the empty type
			' as result. attributes is passed through unchanged.
			MyBase.New("chart",attributes,ExcelChartType.Id,EmptyType.Id )
		End Sub

		''' <summary>
		''' Accepts only when the previous element's result carries the chart type id. accessor.prev
		''' and its result are dereferenced without a check, so a preceding element with a result
		''' must exist.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,  context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelChartType.Id then
				Return True
			End If
		  Return False			
		End Function			
		
		''' <summary>
		''' Chooses one branch through the HasNParams flags in ElseIf order, so only the first true
		''' flag runs. Each branch parses param1 up to paramN in order, calls Protect with them by
		''' position, stores the previous result and sets resolved to True. With six or more
		''' arguments no branch matches: Protect is not called, resolved keeps whatever value it
		''' had, and accessor.result is returned as it stood.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver,scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object		
					  If accessor.Has0Params Then 
					  	  ' invoker is the object wrapped by the previous result. With no
					  	  ' arguments, Protect runs with every optional parameter left at its
					  	  ' default.
					  	  Dim invoker = accessor.prev.result.Obj
					  	  invoker.Protect()
					  	  ' Forwarding prev.result instead of building a new result lets a
					  	  ' following step work on the same chart object.
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true
					  ElseIf accessor.Has1Params  Then
					  	  Dim invoker = accessor.prev.result.Obj
					  	  ' A single argument fills only the first slot, Password. For example,
					  	  ' one script argument becomes Protect(param1), and the other four keep
					  	  ' their defaults.
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  
					  	  invoker.Protect(param1)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true

					  ElseIf accessor.Has2Params  Then

					  	  Dim invoker = accessor.prev.result.Obj
					  
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)						  	  
					  	  
					  	  ' Two arguments reach Password and DrawingObjects. An argument cannot
					  	  ' skip a slot, because nothing is passed by name.
					  	  invoker.Protect(param1,param2)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true

					  ElseIf accessor.Has3Params  Then

					  	  Dim invoker = accessor.prev.result.Obj
					  
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)						  	  
					  	  
					  	  invoker.Protect(param1,param2,param3)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true

					  ElseIf accessor.Has4Params  Then 

					  	  Dim invoker = accessor.prev.result.Obj
					  
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					  	  
					  	  invoker.Protect(param1,param2,param3 ,param4)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true	

					  ElseIf accessor.Has5Params  Then
					  	  Dim invoker = accessor.prev.result.Obj
					  
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					  	  
					  	  ' Five arguments is the chart ceiling, filling Password, DrawingObjects,
					  	  ' Contents, Scenarios and UserInterfaceOnly in that order.
					  	  invoker.Protect(param1,param2,param3 ,param4,param5)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true	

					  End If

			
			' After a matched branch this is the previous result. With an unmatched count it is
			' whatever the accessor already held.
			Return accessor.result
		End Function
		
	End Class	
	
	
	''' <summary>
	''' Workbook action with the same flow as the chart action, but limited to zero, one, two or
	''' three arguments.
	''' </summary>
	Public Class action_workbook_protect : Inherits ElementResolverAction 
		
		Sub New(ByVal attributes As ResolverActionAttributes)
			' Registers under the name "workbook", with the workbook type as subject and the empty
			' type as result.
			MyBase.New("workbook",attributes,ExcelWorkbookType.Id,EmptyType.Id )
		End Sub

		''' <summary>
		''' Matches only when the previous result carries the workbook type id, and relies on
		''' accessor.prev being set.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,  context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id then
				Return True
			End If
		  Return False			
		End Function			
		
		''' <summary>
		''' Three arguments, whatever ParseAccessorParam yields for each, become Protect(param1,
		''' param2, param3) and map onto Password, Structure and Windows. A fourth argument matches
		''' no branch, so the workbook is left unprotected by this call and resolved is not set.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver,scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object		
					  If accessor.Has0Params Then 
					  	  Dim invoker = accessor.prev.result.Obj
					  	  invoker.Protect()
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true
					  ElseIf accessor.Has1Params  Then
					  	  Dim invoker = accessor.prev.result.Obj
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  
					  	  ' One argument sets only Password, leaving Structure and Windows at
					  	  ' their defaults.
					  	  invoker.Protect(param1)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true

					  ElseIf accessor.Has2Params  Then

					  	  Dim invoker = accessor.prev.result.Obj
					  
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)						  	  
					  	  
					  	  invoker.Protect(param1,param2)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true

					  ElseIf accessor.Has3Params  Then

					  	  Dim invoker = accessor.prev.result.Obj
					  
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)						  	  
					  	  
					  	  ' Three is the workbook ceiling. Each branch parses its arguments before
					  	  ' calling Protect, so a parse failure stops the call from happening.
					  	  invoker.Protect(param1,param2,param3)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true

					  End If

			
			' Returns the forwarded workbook result when a branch ran.
			Return accessor.result
		End Function
		
	End Class			
	
	
	''' <summary>
	''' Worksheet action covering zero to sixteen arguments, one branch per count, which is the
	''' widest range of the three.
	''' </summary>
	Public Class action_worksheet_protect : Inherits ElementResolverAction 
		
		Sub New(ByVal attributes As ResolverActionAttributes)
			' Registers under the name "worksheet", with the worksheet type as subject and the
			' empty type as result.
			MyBase.New("worksheet",attributes,ExcelWorksheetType.Id,EmptyType.Id )
		End Sub

		''' <summary>
		''' Matches only when the previous result carries the worksheet type id. Like the other two
		''' actions, it reads accessor.prev without a null check.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,  context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorksheetType.Id then
				Return True
			End If
		  Return False			
		End Function			
		
		''' <summary>
		''' Every branch repeats the same steps of parsing in order, calling Protect and forwarding
		''' the previous result, and the branches differ only in how many arguments they pass.
		''' Argument k always fills position k of the declared list, so setting a late flag such as
		''' AllowSorting needs every earlier argument supplied too.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver,scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object		
					  If accessor.Has0Params Then 
					  	  Dim invoker = accessor.prev.result.Obj
					  	  ' With no arguments Protect is called on the sheet with all sixteen
					  	  ' optional parameters at their defaults.
					  	  invoker.Protect()
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true
					  ElseIf accessor.Has1Params  Then
					  	  Dim invoker = accessor.prev.result.Obj
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  
					  	  invoker.Protect(param1)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true

					  ElseIf accessor.Has2Params  Then

					  	  Dim invoker = accessor.prev.result.Obj
					  
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)						  	  
					  	  
					  	  invoker.Protect(param1,param2)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true

					  ElseIf accessor.Has3Params  Then

					  	  Dim invoker = accessor.prev.result.Obj
					  
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)						  	  
					  	  
					  	  invoker.Protect(param1,param2,param3)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true

					  ElseIf accessor.Has4Params  Then 

					  	  Dim invoker = accessor.prev.result.Obj
					  
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					  	  
					  	  invoker.Protect(param1,param2,param3 ,param4)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true	

					  ElseIf accessor.Has5Params  Then
					  	  Dim invoker = accessor.prev.result.Obj
					  
					  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
					  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
					  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
					  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
					  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
					  	  
					  	  ' Five arguments stop at UserInterfaceOnly, and every Allow flag keeps
					  	  ' its default.
					  	  invoker.Protect(param1,param2,param3 ,param4,param5)
					  	  accessor.result = accessor.prev.result
					  	  accessor.resolved = true	

					  ElseIf accessor.Has6Params  Then

					  	  Dim invoker = accessor.prev.result.Obj
						  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
						  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
						  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
						  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
						  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
						  	  Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
						  	  
						  	  ' The sixth argument is the first Allow slot, AllowFormattingCells.
						  	  invoker.Protect(param1,param2,param3 ,param4,param5,param6)
						  	  accessor.result = accessor.prev.result
						  	  accessor.resolved = true		

					  ElseIf accessor.Has7Params  Then

					  	  Dim invoker = accessor.prev.result.Obj
						  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
						  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
						  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
						  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
						  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
						  	  Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
						  	  Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
						  	  
						  	  ' Seven arguments reach AllowFormattingColumns, the second Allow
						  	  ' slot.
						  	  invoker.Protect(param1,param2,param3 ,param4,param5,param6,param7)
						  	  accessor.result = accessor.prev.result
						  	  accessor.resolved = true			
						  	  
					  ElseIf accessor.Has8Params  Then

					  	  Dim invoker = accessor.prev.result.Obj
						  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
						  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
						  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
						  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
						  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
						  	  Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
						  	  Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
						  	  Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
						  	  
						  	  invoker.Protect(param1,param2,param3 ,param4,param5,param6,param7,param8)
						  	  accessor.result = accessor.prev.result
						  	  accessor.resolved = true		

					  ElseIf accessor.Has9Params  Then

					  	  Dim invoker = accessor.prev.result.Obj
						  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
						  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
						  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
						  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
						  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
						  	  Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
						  	  Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
						  	  Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
						  	  Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
						  	  
						  	  ' Nine arguments reach AllowInsertingColumns, counting six for
						  	  ' AllowFormattingCells, seven for AllowFormattingColumns, eight for
						  	  ' AllowFormattingRows and nine for AllowInsertingColumns.
						  	  invoker.Protect(param1,param2,param3 ,param4,param5,param6,param7,param8,param9)
						  	  accessor.result = accessor.prev.result
						  	  accessor.resolved = true		
						  
						  ElseIf accessor.Has10Params  Then

						  	  Dim invoker = accessor.prev.result.Obj
							  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
							  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
							  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
							  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
							  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
							  	  Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
							  	  Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
							  	  Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
							  	  Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
							  	  Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
							  	  
							  	  ' Ten arguments add AllowInsertingRows.
							  	  invoker.Protect(param1,param2,param3 ,param4,param5,param6,param7,param8,param9,param10)
							  	  accessor.result = accessor.prev.result
							  	  accessor.resolved = true		
							  	  
						  ElseIf accessor.Has11Params  Then

						  	  Dim invoker = accessor.prev.result.Obj
							  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
							  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
							  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
							  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
							  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
							  	  Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
							  	  Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
							  	  Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
							  	  Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
							  	  Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
							  	  Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
							  	  
							  	  ' Eleven arguments add AllowInsertingHyperlinks.
							  	  invoker.Protect(param1,param2,param3 ,param4,param5,param6,param7,param8,param9,param10,param11)
							  	  accessor.result = accessor.prev.result
							  	  accessor.resolved = true	

						  ElseIf accessor.Has12Params  Then

						  	  Dim invoker = accessor.prev.result.Obj
							  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
							  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
							  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
							  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
							  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
							  	  Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
							  	  Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
							  	  Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
							  	  Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
							  	  Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
							  	  Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
							  	  Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
							  	  
							  	  invoker.Protect(param1,param2,param3 ,param4,param5,param6,param7,param8,param9,param10,param11,param12)
							  	  accessor.result = accessor.prev.result
							  	  accessor.resolved = true	

						  ElseIf accessor.Has13Params  Then

						  	  Dim invoker = accessor.prev.result.Obj
							  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
							  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
							  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
							  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
							  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
							  	  Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
							  	  Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
							  	  Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
							  	  Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
							  	  Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
							  	  Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
							  	  Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
							  	  Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
								  	  
							  	  ' Thirteen arguments run through AllowDeletingRows.
							  	  invoker.Protect(param1,param2,param3 ,param4,param5,param6,param7,param8,param9,param10,param11,param12,param13)
							  	  accessor.result = accessor.prev.result
							  	  accessor.resolved = true	

						  ElseIf accessor.Has14Params  Then

						  	  Dim invoker = accessor.prev.result.Obj
							  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
							  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
							  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
							  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
							  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
							  	  Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
							  	  Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
							  	  Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
							  	  Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
							  	  Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
							  	  Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
							  	  Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
							  	  Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
							  	  Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
								  	  
							  	  ' Fourteen arguments end at AllowSorting. AllowFiltering and
							  	  ' AllowUsingPivotTables need fifteen and sixteen arguments
							  	  ' respectively.
							  	  invoker.Protect(param1,param2,param3 ,param4,param5,param6,param7,param8,param9,param10,param11,param12,param13,param14)
							  	  accessor.result = accessor.prev.result
							  	  accessor.resolved = true		
							  	  
						  ElseIf accessor.Has15Params  Then

						  	  Dim invoker = accessor.prev.result.Obj
							  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
							  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
							  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
							  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
							  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
							  	  Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
							  	  Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
							  	  Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
							  	  Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
							  	  Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
							  	  Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
							  	  Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
							  	  Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
							  	  Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
							  	  Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)									  	  
								  	  
							  	  invoker.Protect(param1,param2,param3 ,param4,param5,param6,param7,param8,param9,param10,param11,param12,param13,param14,param15)
							  	  accessor.result = accessor.prev.result
							  	  accessor.resolved = true		

						  ElseIf accessor.Has16Params  Then

						  	  Dim invoker = accessor.prev.result.Obj
							  	  Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
							  	  Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
							  	  Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
							  	  Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
							  	  Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
							  	  Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
							  	  Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
							  	  Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
							  	  Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
							  	  Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
							  	  Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
							  	  Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
							  	  Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
							  	  Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
							  	  Dim param15 = ScriptUtils.ParseAccessorParam(accessor.param15)
							  	  Dim param16 = ScriptUtils.ParseAccessorParam(accessor.param16)
								  	  
							  	  ' Sixteen is the ceiling, with the last value going to
							  	  ' AllowUsingPivotTables. With seventeen or more no branch runs,
							  	  ' so Protect is never called and resolved keeps its prior value.
							  	  invoker.Protect(param1,param2,param3 ,param4,param5,param6,param7,param8,param9,param10,param11,param12,param13,param14,param15,param16)
							  	  accessor.result = accessor.prev.result
							  	  accessor.resolved = true		
						  	  							  	  							  	  
					  End If

			
			' Returns the forwarded worksheet result after a matched branch, or the accessor's
			' existing result when the argument count matched none.
			Return accessor.result
		End Function
		
	End Class					
End Class		
