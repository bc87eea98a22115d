' Exposes the marker style of legend key, point and series objects to scripts, typed as
' ExcelXlMarkerStyleType. When MEF loads the resolver, InitializeMetadata adds three nested
' actions to _actions, one for each subject type. An action applies only when the previous step's
' result carries its subject type id. Reads wrap the live property in an ExcelXlMarkerStyleType
' result; writes take the script value from AnyVal rather than a typed accessor, assign it late
' bound and return the previous result.
Imports System
Imports System.ComponentModel.Composition
Imports System.Runtime.InteropServices

Imports cyrevan.script.officeresolver
Imports cyrevan.script.common


''' <summary>
''' The MEF Export attribute publishes this resolver under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MarkerStyleResolver
	Inherits AbstractExcelResolver
	
	''' <summary>
	''' Each action is constructed with Nothing attributes and appended in the order legend key,
	''' point, series.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
	
 			Dim action_legendkey_markerstyle As New action_legendkey_markerstyle(Nothing)	
		_actions.Add(action_legendkey_markerstyle)		
 			Dim action_point_markerstyle As New action_point_markerstyle(Nothing)	
		_actions.Add(action_point_markerstyle)		
 			Dim action_series_markerstyle As New action_series_markerstyle(Nothing)	
		_actions.Add(action_series_markerstyle)		
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "MarkerStyle"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Comma-separated list of the three subject type ids, one for each action.
			Return ExcelLegendKeyType.Id + "," + ExcelPointType.Id + "," + ExcelSeriesType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The result type here is ExcelXlMarkerStyleType, so each action passes that id to its
			' base constructor.
			Return ExcelXlMarkerStyleType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.markerstyle"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId  As String
		Get
			Return MarkerStyleResolver.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys  As String
		Get
			Return "markerstyle"
		End Get
	End Property
			

	''' <summary>
	''' Legend key variant; "legendkey" and the subject and result type ids go to the base
	''' constructor.
	''' </summary>
	Public Class action_legendkey_markerstyle
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, ExcelXlMarkerStyleType.Id)
		End Sub
		
		''' <summary>
		''' Accepts the step only if the previous result's type id equals ExcelLegendKeyType.Id.
		''' </summary>
		Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
			If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
			If accessor.isSettingValue Then
				' The value is read from AnyVal, so no integer or boolean accessor is applied; it
				' is then unquoted and held as a String.
				Dim value As String = ScriptUtils.UndoubleQuotes( accessor.value.AnyVal )
				Dim obj As Object = accessor.prev.result.Obj
				' Late-bound assignment: the member is resolved on the runtime object, and
				' conversion of the string is left to that call.
				obj.MarkerStyle = value
				' Passing the previous result on keeps a chained expression pointed at the legend
				' key rather than at the style value.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim anyVal As Object = obj.MarkerStyle
				' The read value is wrapped with ExcelXlMarkerStyleType.Result so later steps see
				' the style type.
				accessor.result = ExcelXlMarkerStyleType.Result( anyVal )
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
					
		
	End Class

	''' <summary>
	''' Point variant; for a previous result typed ExcelPointType.Id, CanHandle is True and Execute
	''' gets or sets the point's marker style.
	''' </summary>
	Public Class action_point_markerstyle
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("point", attributes, ExcelPointType.Id, ExcelXlMarkerStyleType.Id)
		End Sub
		
		Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
			If accessor.prev.result.TypeId = ExcelPointType.Id Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
			If accessor.isSettingValue Then
				Dim value As String = ScriptUtils.UndoubleQuotes( accessor.value.AnyVal )
				Dim obj As Object = accessor.prev.result.Obj
				obj.MarkerStyle = value
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim anyVal As Object = obj.MarkerStyle
				accessor.result = ExcelXlMarkerStyleType.Result( anyVal )
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
					
		
	End Class

	''' <summary>
	''' Series variant, selected only when the previous result's type id equals ExcelSeriesType.Id.
	''' </summary>
	Public Class action_series_markerstyle
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("series", attributes, ExcelSeriesType.Id, ExcelXlMarkerStyleType.Id)
		End Sub
		
		Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
			If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
			If accessor.isSettingValue Then
				Dim value As String = ScriptUtils.UndoubleQuotes( accessor.value.AnyVal )
				Dim obj As Object = accessor.prev.result.Obj
				' As in the other two actions, the unquoted AnyVal string is set on the series
				' object through late binding.
				obj.MarkerStyle = value
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim anyVal As Object = obj.MarkerStyle
				accessor.result = ExcelXlMarkerStyleType.Result( anyVal )
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
					
		
	End Class

End Class
