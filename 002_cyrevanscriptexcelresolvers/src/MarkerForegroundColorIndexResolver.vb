' Gives scripts get and set access to MarkerForegroundColorIndex on Excel legend keys, points and
' series, following the same structure as the background index resolver. The MEF-exported class
' registers three nested actions in InitializeMetadata. Its engine-facing properties advertise the
' same three subject ids and one XlColorIndex result id. An action is chosen when CanHandle finds
' its subject id on the previous step's result. Execute then writes the property on that step's
' object, or reads it and wraps it as an XlColorIndex result.
Imports System.ComponentModel.Composition
Imports System.ComponentModel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MarkerForegroundColorIndexResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers one action per subject type, each with Nothing for its attributes; keep this list
	''' and SubjectTypeIds in step.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' legendkey.MarkerForegroundColorIndex
		Dim action_excel_legendkey_markerforegroundcolorindex As New action_legendkey_markerforegroundcolorindex(Nothing)
		_actions.Add(action_excel_legendkey_markerforegroundcolorindex)
		' point.MarkerForegroundColorIndex
		Dim action_excel_point_markerforegroundcolorindex As New action_point_markerforegroundcolorindex(Nothing)
		_actions.Add(action_excel_point_markerforegroundcolorindex)
		' series.MarkerForegroundColorIndex
		Dim action_excel_series_markerforegroundcolorindex As New action_series_markerforegroundcolorindex(Nothing)
		_actions.Add(action_excel_series_markerforegroundcolorindex)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "MarkerForegroundColorIndex"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Produces the three subject ids separated by single commas, in the same legend key,
			' point, series order as the actions.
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
	''' The Id is shared and shadowing, so the key can be read without an instance; TypeId forwards
	''' to it.
	''' </summary>
	Public Shared Shadows ReadOnly Property Id() As String
		Get
			Return "excel.markerforegroundcolorindex"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "markerforegroundcolorindex"
		End Get
	End Property

	Public Class action_legendkey_markerforegroundcolorindex
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The legend key action declares that it takes a legend key subject and yields an
			' XlColorIndex value.
			MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, ExcelXlColorIndexType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only a previous result whose TypeId equals the legend key id is accepted, and prev
			' and its result must exist for this comparison.
			If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' When setting, the script value is passed through ScriptUtils.UndoubleQuotes and
				' assigned directly to the legend key object.
				Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				Dim obj = accessor.prev.result.Obj
				obj.MarkerForegroundColorIndex = val
				' The result stays the legend key, so further steps in the chain apply to it
				' rather than to the assigned value.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim val = obj.MarkerForegroundColorIndex
				' When getting, the property value is wrapped with ExcelXlColorIndexType.Result so
				' the result carries the color index type id.
				accessor.result = ExcelXlColorIndexType.Result(val)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Uses identical logic for chart points; only the subject id checked in CanHandle and passed
	''' to the base differs.
	''' </summary>
	Public Class action_point_markerforegroundcolorindex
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
				obj.MarkerForegroundColorIndex = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim val = obj.MarkerForegroundColorIndex
				accessor.result = ExcelXlColorIndexType.Result(val)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Uses identical logic for series, keyed on the series type id.
	''' </summary>
	Public Class action_series_markerforegroundcolorindex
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
				obj.MarkerForegroundColorIndex = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim val = obj.MarkerForegroundColorIndex
				' Both branches set resolved to True, so the step counts as handled whether it
				' read or wrote.
				accessor.result = ExcelXlColorIndexType.Result(val)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class
