' Lets scripts read or set a case-matching flag on sort objects as a boolean. The resolver is
' exported for MEF and registers a single nested action for ExcelSortType subjects. That action
' checks that the previous result is a sort. It then either returns the flag wrapped as a
' BooleanType result or sets it and passes the sort result on.
Imports System
Imports System.ComponentModel.Composition
Imports System.Runtime.InteropServices

Imports cyrevan.script.officeresolver
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class MatchCaseResolver
	Inherits AbstractExcelResolver
	
	''' <summary>
	''' Only one action is registered here, so only sort results can match this resolver.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
	
 			Dim action_sort_matchcase As New action_sort_matchcase(Nothing)	
		_actions.Add(action_sort_matchcase)		
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "MatchCase"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelSortType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return BooleanType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.matchcase"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId  As String
		Get
			Return MatchCaseResolver.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys  As String
		Get
			Return "matchcase"
		End Get
	End Property
			

	Public Class action_sort_matchcase
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The base constructor receives "sort", the attributes, ExcelSortType.Id as the
			' subject type and BooleanType.Id as the result type.
			MyBase.New("sort", attributes, ExcelSortType.Id, BooleanType.Id)
		End Sub
		
		Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
			If accessor.prev.result.TypeId = ExcelSortType.Id Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
			If accessor.isSettingValue Then
				' The boolean value from the script is unquoted and held as a String before the
				' late-bound assignment below.
				Dim value As String = ScriptUtils.UndoubleQuotes( accessor.value.BooleanVal )
				Dim obj As Object = accessor.prev.result.Obj
				obj.MatchCase = value
				' The sort result is returned unchanged so the chain keeps operating on the same
				' sort object.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim anyVal As Object = obj.MatchCase
				' The late-bound read is wrapped with BooleanType.Result, and the accessor is
				' flagged resolved.
				accessor.result = BooleanType.Result( anyVal )
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
					
		
	End Class

End Class
