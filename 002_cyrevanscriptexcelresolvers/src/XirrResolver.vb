' Exposes Xirr, a worksheet-function call returning a Double, to the script engine, exported
' through MEF as an IElementResolver. InitializeMetadata declares three Object parameters, Arg1 to
' Arg3, on a single action. At run time the action needs the preceding element to be a worksheet
' function object, parses whichever arguments the accessor carries, forwards them late-bound to
' Xirr, and wraps the return as a Double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XirrResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_worksheetfunction_xirr(0)
		action.Add(New ElementResolverParameter("Arg1", ObjectType.Id, false))
		action.Add(New ElementResolverParameter("Arg2", ObjectType.Id, false))
		action.Add(New ElementResolverParameter("Arg3", ObjectType.Id, false))
		_actions.Add(action)
	End Sub

	Public Class action_worksheetfunction_xirr
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Two or three arguments are forwarded; with any other count no branch runs, resolved
			' is not set here, and accessor.result is returned as it stood.
			If accessor.Has2Params Then

				Dim act As Object = accessor.prev.result.Obj
				' Each raw accessor parameter goes through ScriptUtils.ParseAccessorParam before
				' the call, and the parsed values reach Xirr in the same order as Arg1 and Arg2.
				Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim ret As Object = act.Xirr(p1, p2)
				accessor.result = DoubleType.Result(ret)
				accessor.resolved = True
			ElseIf accessor.Has3Params Then

				Dim act As Object = accessor.prev.result.Obj
				Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

				' Arg3 is passed only in this branch; with two arguments Xirr is called without
				' it.
				Dim ret As Object = act.Xirr(p1, p2, p3)
				accessor.result = DoubleType.Result(ret)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function

	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Xirr"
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

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xirr"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xirr"
		End Get
	End Property
End Class
