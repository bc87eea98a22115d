' Gives scripts access to the marker size of legend key, point and series objects as an integer.
' MEF finds the resolver through its IElementResolver export, and InitializeMetadata adds one
' nested action per subject type to the shared _actions list. During resolution, an action accepts
' a step only when the previous result's type id equals its subject type. Execute then reads the
' size and wraps it as an IntegerType result, or writes a new size and passes the previous result
' on unchanged.
Imports System
Imports System.ComponentModel.Composition
Imports System.Runtime.InteropServices

Imports cyrevan.script.officeresolver
Imports cyrevan.script.common


''' <summary>
''' Exported for MEF composition; no other registration of this resolver is needed.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MarkerSizeResolver
	Inherits AbstractExcelResolver
	
	''' <summary>
	''' Registers the actions in the order legend key, point, series; each gets Nothing as its
	''' attributes.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
	
 			Dim action_legendkey_markersize As New action_legendkey_markersize(Nothing)	
		_actions.Add(action_legendkey_markersize)		
 			Dim action_point_markersize As New action_point_markersize(Nothing)	
		_actions.Add(action_point_markersize)		
 			Dim action_series_markersize As New action_series_markersize(Nothing)	
		_actions.Add(action_series_markersize)		
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "MarkerSize"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Joins the three subject type ids with commas, matching the three actions above.
			Return ExcelLegendKeyType.Id + "," + ExcelPointType.Id + "," + ExcelSeriesType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' All three actions declare IntegerType as their result type, matching this value.
			Return IntegerType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.markersize"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId  As String
		Get
			Return MarkerSizeResolver.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys  As String
		Get
			Return "markersize"
		End Get
	End Property
			

	''' <summary>
	''' Matches legend keys; the base constructor receives "legendkey", the attributes, the subject
	''' type id and the result type id.
	''' </summary>
	Public Class action_legendkey_markersize
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, IntegerType.Id)
		End Sub
		
		''' <summary>
		''' True only when the previous result's type id equals ExcelLegendKeyType.Id; no other
		''' argument affects the answer.
		''' </summary>
		Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
			If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
			If accessor.isSettingValue Then
				' The script's integer value goes through UndoubleQuotes and is stored as a String
				' before assignment.
				Dim value As String = ScriptUtils.UndoubleQuotes( accessor.value.IntegerVal )
				Dim obj As Object = accessor.prev.result.Obj
				' Late-bound set on an Object; member lookup and any type conversion take place at
				' run time.
				obj.MarkerSize = value
				' Returning the previous result keeps the chain on the legend key, so a later step
				' in the same expression still works on that object.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim anyVal As Object = obj.MarkerSize
				' Getter branch: the late-bound read is wrapped with IntegerType.Result and the
				' accessor is flagged resolved.
				accessor.result = IntegerType.Result( anyVal )
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
					
		
	End Class

	''' <summary>
	''' Point variant: identical branches, but CanHandle accepts only ExcelPointType.Id results.
	''' </summary>
	Public Class action_point_markersize
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("point", attributes, ExcelPointType.Id, IntegerType.Id)
		End Sub
		
		Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
			If accessor.prev.result.TypeId = ExcelPointType.Id Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
			If accessor.isSettingValue Then
				Dim value As String = ScriptUtils.UndoubleQuotes( accessor.value.IntegerVal )
				Dim obj As Object = accessor.prev.result.Obj
				obj.MarkerSize = value
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim anyVal As Object = obj.MarkerSize
				accessor.result = IntegerType.Result( anyVal )
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
					
		
	End Class

	''' <summary>
	''' Series variant; for a previous result typed ExcelSeriesType.Id, CanHandle is True and
	''' Execute reads or writes that series' size.
	''' </summary>
	Public Class action_series_markersize
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("series", attributes, ExcelSeriesType.Id, IntegerType.Id)
		End Sub
		
		Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
			If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
			If accessor.isSettingValue Then
				Dim value As String = ScriptUtils.UndoubleQuotes( accessor.value.IntegerVal )
				Dim obj As Object = accessor.prev.result.Obj
				' As in the other two actions, this assignment is late bound on the series object
				' held in the previous result.
				obj.MarkerSize = value
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim anyVal As Object = obj.MarkerSize
				accessor.result = IntegerType.Result( anyVal )
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
					
		
	End Class

End Class
