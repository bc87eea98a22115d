' Lets scripts read and write MarkerBackgroundColor as an integer on Excel legend keys, points and
' series. The MEF-exported resolver registers three nested actions, one per subject type, and
' reports IntegerType as its only result type. CanHandle picks the action whose subject id matches
' the previous step's result. Execute then assigns the integer value to that step's object, or
' reads the property back as an integer result.
Imports System.ComponentModel.Composition
Imports System.ComponentModel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MarkerBackgroundColorResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Each nested action is created with Nothing attributes and added to the inherited _actions
	''' list.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' legendkey.MarkerBackgroundColor
		Dim action_excel_legendkey_markerbackgroundcolor As New action_legendkey_markerbackgroundcolor(Nothing)
		_actions.Add(action_excel_legendkey_markerbackgroundcolor)
		' point.MarkerBackgroundColor
		Dim action_excel_point_markerbackgroundcolor As New action_point_markerbackgroundcolor(Nothing)
		_actions.Add(action_excel_point_markerbackgroundcolor)
		' series.MarkerBackgroundColor
		Dim action_excel_series_markerbackgroundcolor As New action_series_markerbackgroundcolor(Nothing)
		_actions.Add(action_excel_series_markerbackgroundcolor)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "MarkerBackgroundColor"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Lists the subjects as the legend key, point and series ids joined by commas,
			' matching the three actions.
			Dim typeids = ExcelLegendKeyType.Id & "," & ExcelPointType.Id & "," & ExcelSeriesType.Id
			Return typeids
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' Unlike the color index resolvers, the single result type here is IntegerType.
			Dim typeids = IntegerType.Id
			Return typeids
		End Get
	End Property


	Public Shared Shadows ReadOnly Property Id() As String
		Get
			' This key is exposed through the shadowing shared Id and returned by TypeId.
			Return "excel.markerbackgroundcolor"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "markerbackgroundcolor"
		End Get
	End Property
	Public Class action_legendkey_markerbackgroundcolor
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Declares a legend key subject and an integer result, matching ResultTypeIds.
			MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' A previous step with a result is needed, and any other subject id makes this return
			' False.
			If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' The value is taken as IntegerVal and then passed through
				' ScriptUtils.UndoubleQuotes before it is assigned.
				Dim val = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
				Dim obj = accessor.prev.result.Obj
				obj.MarkerBackgroundColor = val
				' After a write, the step's result is the legend key itself, which keeps the chain
				' on that object.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim val = obj.MarkerBackgroundColor
				' On a read, the raw property value is wrapped by IntegerType.Result.
				accessor.result = IntegerType.Result(val)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Public Class action_point_markerbackgroundcolor
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The point action repeats this flow with the point type id.
			MyBase.New("point", attributes, ExcelPointType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPointType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
				Dim obj = accessor.prev.result.Obj
				obj.MarkerBackgroundColor = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim val = obj.MarkerBackgroundColor
				accessor.result = IntegerType.Result(val)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Public Class action_series_markerbackgroundcolor
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The series action repeats it with the series type id.
			MyBase.New("series", attributes, ExcelSeriesType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' As in the other actions, Execute does not check the subject type again and depends
			' on CanHandle having matched.
			If accessor.isSettingValue Then
				Dim val = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
				Dim obj = accessor.prev.result.Obj
				obj.MarkerBackgroundColor = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim val = obj.MarkerBackgroundColor
				accessor.result = IntegerType.Result(val)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class
