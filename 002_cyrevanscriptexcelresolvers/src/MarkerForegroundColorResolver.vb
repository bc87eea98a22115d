' Lets scripts read and write a marker foreground colour on legend key, point and series objects,
' returning it as an integer result. The outer resolver is exported as an IElementResolver and,
' when its metadata is initialised, registers three nested actions, one per subject type. While a
' script chain is resolved, each action's CanHandle compares the type id of the previous step's
' result with its own subject type. The matching action's Execute then gets or sets the property
' on that result's object through late binding and marks the accessor resolved.
Imports System
Imports System.ComponentModel.Composition
Imports System.Runtime.InteropServices

Imports cyrevan.script.officeresolver
Imports cyrevan.script.common


''' <summary>
''' The Export attribute lets a MEF container discover this class as an IElementResolver without any
''' explicit registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MarkerForegroundColorResolver
	Inherits AbstractExcelResolver
	
	''' <summary>
	''' Fills the inherited _actions list; every action is built with Nothing, so the base
	''' ElementResolverAction receives no ResolverActionAttributes.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
	
 			Dim action_legendkey_markerforegroundcolor As New action_legendkey_markerforegroundcolor(Nothing)	
		_actions.Add(action_legendkey_markerforegroundcolor)		
 			Dim action_point_markerforegroundcolor As New action_point_markerforegroundcolor(Nothing)	
		_actions.Add(action_point_markerforegroundcolor)		
 			Dim action_series_markerforegroundcolor As New action_series_markerforegroundcolor(Nothing)	
		_actions.Add(action_series_markerforegroundcolor)		
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "MarkerForegroundColor"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Comma-joined list of the three subject type ids, in the same order as the actions
			' added above.
			Return ExcelLegendKeyType.Id + "," + ExcelPointType.Id + "," + ExcelSeriesType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.markerforegroundcolor"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId  As String
		Get
			Return MarkerForegroundColorResolver.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys  As String
		Get
			Return "markerforegroundcolor"
		End Get
	End Property
			

	''' <summary>
	''' Handles the property when the previous step produced a legend key; the name "legendkey" and
	''' the subject and result type ids go to the base constructor.
	''' </summary>
	Public Class action_legendkey_markerforegroundcolor
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, IntegerType.Id)
		End Sub
		
		''' <summary>
		''' The decision rests only on the type id of the previous step's result; the resolver,
		''' scope and context are not consulted.
		''' </summary>
		Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
			If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
			' Setter branch, taken when the script assigns to this property instead of reading it.
			If accessor.isSettingValue Then
				' The script's integer value is passed through UndoubleQuotes and held as a
				' String.
				Dim value As String = ScriptUtils.UndoubleQuotes( accessor.value.IntegerVal )
				Dim obj As Object = accessor.prev.result.Obj
				' obj is typed Object, so this assignment is late bound: the member is looked up
				' at run time and any conversion of the string happens there.
				obj.MarkerForegroundColor = value
				' The result stays the legend key itself, not the assigned value, so a following
				' step in the chain still acts on the same object.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim anyVal As Object = obj.MarkerForegroundColor
				' The raw property value is wrapped with IntegerType.Result so later steps see an
				' IntegerType result.
				accessor.result = IntegerType.Result( anyVal )
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
					
		
	End Class

	''' <summary>
	''' Point variant of the legend key action: for a previous result whose type id is
	''' ExcelPointType.Id, CanHandle returns True and Execute gets or sets the point's property.
	''' </summary>
	Public Class action_point_markerforegroundcolor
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
				obj.MarkerForegroundColor = value
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim anyVal As Object = obj.MarkerForegroundColor
				accessor.result = IntegerType.Result( anyVal )
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
					
		
	End Class

	''' <summary>
	''' Series variant; its CanHandle accepts only results whose type id is ExcelSeriesType.Id, and
	''' its Execute follows the same two branches.
	''' </summary>
	Public Class action_series_markerforegroundcolor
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
				' As in the other two actions, the late-bound set passes the unquoted string
				' straight to the series object.
				obj.MarkerForegroundColor = value
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim anyVal As Object = obj.MarkerForegroundColor
				accessor.result = IntegerType.Result( anyVal )
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
					
		
	End Class

End Class
