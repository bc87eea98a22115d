' Turns the script element Forecast into a call of the Forecast method on an Excel
' worksheet-function object produced by the previous element. InitializeMetadata declares three
' positional parameters on the single action. Execute parses each supplied argument, invokes the
' method late bound, and wraps the return value as a double result. The action has no set branch,
' so every use of the element performs the call.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ForecastResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Declares Arg1 typed double and Arg2 and Arg3 typed object; the order they are added matches
	''' the order Execute reads param1 to param3.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_worksheetfunction_forecast As New action_worksheetfunction_forecast(0)
		Dim param1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
		action_worksheetfunction_forecast.Add(param1)
		Dim param2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
		action_worksheetfunction_forecast.Add(param2)
		Dim param3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
		action_worksheetfunction_forecast.Add(param3)
		_actions.Add(action_worksheetfunction_forecast)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Forecast"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWorksheetFunctionType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return DoubleType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.forecast"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "forecast"
		End Get
	End Property

	Public Class action_worksheetfunction_forecast
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
		End Sub

		''' <summary>
		''' Only a worksheet-function predecessor is accepted, so Forecast on any other subject is
		''' left unhandled here.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
			Return False
		End Function

		Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' isSettingValue is not consulted; reading and assigning both evaluate the function.
			Dim oSrc As Object = accessor.prev.result.Obj
			' Each raw accessor parameter is converted independently by ParseAccessorParam before
			' the call.
			Dim value1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim value2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim value3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
			' The three parsed values are passed positionally, so Arg1 lands in the first argument
			' slot, Arg2 in the second and Arg3 in the third.
			Dim value As Object = oSrc.Forecast(value1, value2, value3)
			accessor.result = DoubleType.Result(value)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class
