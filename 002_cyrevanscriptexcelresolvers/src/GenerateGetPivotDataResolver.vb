' Exposes the GenerateGetPivotData setting of an Excel application as a Boolean element that
' scripts can read or assign. The resolver is exported through MEF as an IElementResolver.
' InitializeMetadata registers its action, and the properties give its name, subject type (Excel
' application) and result type (Boolean). The action's CanHandle accepts a step only when the
' previous step produced an Excel application. Execute then writes the value onto that object or
' reads it back, and marks the accessor resolved either way.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))>
Public Class GenerateGetPivotDataResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		' The action is built with Nothing as its attributes, so no ResolverActionAttributes are
		' supplied.
		Dim action_application_generategetpivotdata As New action_application_generategetpivotdata(Nothing)

		_actions.Add(action_application_generategetpivotdata)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "GenerateGetPivotData"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelApplicationType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return BooleanType.Id
		End Get
	End Property
	
	''' <summary>
	''' Shadows the base Id with this resolver's own key; TypeId returns it, so the shared and
	''' instance ids agree.
	''' </summary>
	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.generategetpivotdata"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "generategetpivotdata"
		End Get
	End Property
	
	Public Class action_application_generategetpivotdata
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
		End Sub
		
		''' <summary>
		''' Only the type of the previous result is checked; the scope and context are not
		''' consulted.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			
			If accessor.isSettingValue Then
				
				Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim obj = accessor.prev.result.Obj
			
				obj.GenerateGetPivotData = v
				
				' An assignment yields the application itself, not the new value, so the previous
				' result passes through.
				accessor.result = accessor.prev.result
			
				accessor.resolved = True
				
			Else
				
				Dim obj = accessor.prev.result.Obj
				Dim res = obj.GenerateGetPivotData()
			
				' A read wraps the raw value as a Boolean result, matching ResultTypeIds.
				accessor.result = BooleanType.Result(res)
			
				accessor.resolved = True
				
			End If
			
			Return accessor.result
		End Function
		 
	End Class

End Class
