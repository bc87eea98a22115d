' Maps the CumIPmt and CumPrinc worksheet functions into the script engine as six-argument calls
' on a worksheet-function object that return a double. Each resolver is exported through MEF and
' declares six untyped Arg parameters on its single action in InitializeMetadata. When the
' previous chain element is a worksheet-function object, Execute parses each of the six accessor
' parameters with ScriptUtils.ParseAccessorParam and forwards them positionally to the member of
' the same name. It then wraps the return value with DoubleType.Result and marks the accessor
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.office.common
Imports cyrevan.office.excel

#Region "CumIPmt"

<Export(GetType(IElementResolver))> _
Public Class CumIPmtResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Parameters are declared Arg1 to Arg6 in the order in which Execute reads accessor.param1
	''' through param6, so when adding or removing an argument, keep this list and Execute in step.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim act = New action_worksheetfunction_cumipmt(ResolverActionAttributes.None)
		' Every parameter is typed as ObjectType, so no type is fixed here; each value is only
		' processed later by ParseAccessorParam.
		Dim param = New ElementResolverParameter("Arg1", ObjectType.Id, False)
		act.Add(param)
		Dim param2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
		act.Add(param2)
		Dim param3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
		act.Add(param3)
		Dim param4 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
		act.Add(param4)
		Dim param5 = New ElementResolverParameter("Arg5", ObjectType.Id, False)
		act.Add(param5)
		Dim param6 = New ElementResolverParameter("Arg6", ObjectType.Id, False)
		act.Add(param6)
		MyBase._actions.Add(act)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "CumIPmt"
		End Get
	End Property

	Public Shared ReadOnly Property Id() As [String]
		Get
			Return "excel.cumipmt"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As [String]
		Get
			Return CumIPmtResolver.Id
		End Get
	End Property

	''' <summary>
	''' The resolver applies only to worksheet-function objects, and this id must match the one
	''' checked in CanHandle.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelWorksheetFunctionType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return DoubleType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "cumipmt"
		End Get
	End Property

	Class action_worksheetfunction_cumipmt
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only the preceding result's type id is tested; the six parameters are not examined
			' until Execute runs.
			If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			' Each raw accessor parameter is parsed separately, and the order of param1 to param6
			' here is the argument order of the call below.
			Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
			Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
			Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
			Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
			' The call's return value goes straight into DoubleType.Result with no conversion in
			' between.
			Dim result = obj.CumIPmt(param1, param2, param3, param4, param5, param6)
			accessor.result = DoubleType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

#End Region

#Region "CumPrinc"

<Export(GetType(IElementResolver))> _
Public Class CumPrincResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Same six-argument layout as CumIPmt; the two resolvers differ only in their names, ids,
	''' image keys and the member that Execute calls.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim act = New action_worksheetfunction_cumprinc(ResolverActionAttributes.None)
		Dim param = New ElementResolverParameter("Arg1", ObjectType.Id, False)
		act.Add(param)
		Dim param2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
		act.Add(param2)
		Dim param3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
		act.Add(param3)
		Dim param4 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
		act.Add(param4)
		Dim param5 = New ElementResolverParameter("Arg5", ObjectType.Id, False)
		act.Add(param5)
		Dim param6 = New ElementResolverParameter("Arg6", ObjectType.Id, False)
		act.Add(param6)
		MyBase._actions.Add(act)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "CumPrinc"
		End Get
	End Property

	Public Shared ReadOnly Property Id() As [String]
		Get
			Return "excel.cumprinc"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As [String]
		Get
			Return CumPrincResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelWorksheetFunctionType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return DoubleType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "cumprinc"
		End Get
	End Property

	Class action_worksheetfunction_cumprinc
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Accepts only a preceding worksheet-function object, so CumPrinc cannot be applied to
			' any other element type.
			If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
			Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
			Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
			Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
			' Arguments are passed positionally in the same order as for CumIPmt, and the return
			' value is wrapped as a double.
			Dim result = obj.CumPrinc(param1, param2, param3, param4, param5, param6)
			accessor.result = DoubleType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

#End Region
