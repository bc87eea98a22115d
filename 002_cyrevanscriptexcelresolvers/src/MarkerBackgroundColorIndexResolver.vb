' Lets scripts read and write MarkerBackgroundColorIndex on Excel legend keys, points and series.
' The class is exported through MEF as an IElementResolver, and InitializeMetadata fills the
' inherited _actions list with one nested action per subject type. An action's CanHandle accepts a
' step only when the previous result carries that action's subject type id. Execute then either
' assigns the property on that result's object, or reads the property back as an XlColorIndex
' result.
Imports System.ComponentModel.Composition
Imports System.ComponentModel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MarkerBackgroundColorIndexResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Each action is built with Nothing as its attributes. Supporting a new subject type needs
	''' both an action here and its id added to SubjectTypeIds.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' legendkey.MarkerBackgroundColorIndex
		Dim action_excel_legendkey_markerbackgroundcolorindex As New action_legendkey_markerbackgroundcolorindex(Nothing)
		_actions.Add(action_excel_legendkey_markerbackgroundcolorindex)
		' point.MarkerBackgroundColorIndex
		Dim action_excel_point_markerbackgroundcolorindex As New action_point_markerbackgroundcolorindex(Nothing)
		_actions.Add(action_excel_point_markerbackgroundcolorindex)
		' series.MarkerBackgroundColorIndex
		Dim action_excel_series_markerbackgroundcolorindex As New action_series_markerbackgroundcolorindex(Nothing)
		_actions.Add(action_excel_series_markerbackgroundcolorindex)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "MarkerBackgroundColorIndex"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' The ids are joined with commas and no spaces, in registration order: the legend key
			' id, then the point id, then the series id, one per action.
			Dim typeids = ExcelLegendKeyType.Id & "," & ExcelPointType.Id & "," & ExcelSeriesType.Id
			Return typeids
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Dim typeids = ExcelXlColorIndexType.Id
			Return typeids
		End Get
	End Property

	''' <summary>
	''' Shadows the base class's shared Id so this resolver has its own key, which TypeId returns.
	''' </summary>
	Public Shared Shadows ReadOnly Property Id() As String
		Get
			Return "excel.markerbackgroundcolorindex"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "markerbackgroundcolorindex"
		End Get
	End Property

	Public Class action_legendkey_markerbackgroundcolorindex
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The arguments are the subject name, the attributes, the subject type id this action
			' accepts and the result type id it produces.
			MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, ExcelXlColorIndexType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' This reads accessor.prev.result, so a preceding step with a result is required; any
			' other type id gives False.
			If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Execute does not check the subject type again and relies on CanHandle having matched
			' first.
			If accessor.isSettingValue Then
				' The incoming value goes through ScriptUtils.UndoubleQuotes before it is
				' assigned.
				Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				Dim obj = accessor.prev.result.Obj
				obj.MarkerBackgroundColorIndex = val
				' Setting yields the subject itself rather than the new value, so a chained step
				' keeps working on the same legend key.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim val = obj.MarkerBackgroundColorIndex
				' Reading wraps the raw property value so that later steps see the XlColorIndex
				' result type.
				accessor.result = ExcelXlColorIndexType.Result(val)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Uses the same get and set flow as the legend key action, but is matched and registered
	''' against the point type id.
	''' </summary>
	Public Class action_point_markerbackgroundcolorindex
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("point", attributes, ExcelPointType.Id, ExcelXlColorIndexType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPointType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				Dim obj = accessor.prev.result.Obj
				obj.MarkerBackgroundColorIndex = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim val = obj.MarkerBackgroundColorIndex
				accessor.result = ExcelXlColorIndexType.Result(val)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Uses the same flow again, keyed on the series type id.
	''' </summary>
	Public Class action_series_markerbackgroundcolorindex
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("series", attributes, ExcelSeriesType.Id, ExcelXlColorIndexType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				Dim obj = accessor.prev.result.Obj
				obj.MarkerBackgroundColorIndex = val
				' As in the other actions, an assignment returns the series so further steps can
				' chain on it.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim val = obj.MarkerBackgroundColorIndex
				accessor.result = ExcelXlColorIndexType.Result(val)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class
