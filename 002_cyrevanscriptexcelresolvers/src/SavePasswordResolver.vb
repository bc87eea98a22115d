' Exposes a SavePassword element that reads or writes the SavePassword flag on four Excel
' subjects: ODBC connections, OLE DB connections, pivot caches and query tables.
' InitializeMetadata registers one nested action per subject in _actions. An action accepts a step
' only when the previous result carries that action's own type id, and its Execute then assigns or
' reads the flag. The four actions share no state beyond the accessor they are given, and their
' code differs only in the type id they test.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can find it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class SavePasswordResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Each action is built with 0 as its attributes and added in the same order as the ids in
	''' SubjectTypeIds. None declares parameters, so the element is only read or assigned, never
	''' called with arguments.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()

		Dim action_odbcconnection_savepassword = New action_odbcconnection_savepassword(0)
		_actions.Add(action_odbcconnection_savepassword)

		Dim action_oledbconnection_savepassword = New action_oledbconnection_savepassword(0)
		_actions.Add(action_oledbconnection_savepassword)

		Dim action_pivotcache_savepassword = New action_pivotcache_savepassword(0)
		_actions.Add(action_pivotcache_savepassword)

		Dim action_querytable_savepassword = New action_querytable_savepassword(0)
		_actions.Add(action_querytable_savepassword)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "SavePassword"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Joins the four subject ids with three commas, in the same order as the actions
			' registered in InitializeMetadata.
			Return ExcelODBCConnectionType.Id + "," + ExcelOLEDBConnectionType.Id + "," + ExcelPivotCacheType.Id + "," + ExcelQueryTableType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.savepassword"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "savepassword"
		End Get
	End Property

	''' <summary>
	''' Handles the flag when the subject is an ODBC connection. The base constructor receives a
	''' label, the attributes, the subject type id and the result type id.
	''' </summary>
	Public Class action_odbcconnection_savepassword
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' Matching is an exact comparison of type ids, so a subject of any other type,
			' including the other connection kind, gets False and the step is left for a different
			' action.
			If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then
				Return True
			End If
			Return False

		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				' The boolean value is turned into text with CStr and passed through
				' ScriptUtils.UndoubleQuotes. What gets assigned to the property is whatever
				' UndoubleQuotes returns for that text, not the Boolean itself.
				Dim paramVal = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
				Dim elementObject = accessor.prev.result.Obj
				elementObject.SavePassword = paramVal
				' After a write, the result stays the connection object itself, so later steps in
				' the same expression keep operating on it.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim elementObject = accessor.prev.result.Obj
				Dim retobj = elementObject.SavePassword
				' A read returns a new boolean result, so the next step sees the boolean type
				' instead of the subject type.
				accessor.result = BooleanType.Result(retobj)
				accessor.resolved = True
			End If
			Return accessor.result

		End Function

	End Class

	Public Class action_oledbconnection_savepassword
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
				Return True
			End If
			Return False

		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				Dim paramVal = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
				Dim elementObject = accessor.prev.result.Obj
				elementObject.SavePassword = paramVal
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim elementObject = accessor.prev.result.Obj
				Dim retobj = elementObject.SavePassword
				accessor.result = BooleanType.Result(retobj)
				accessor.resolved = True
			End If
			Return accessor.result

		End Function

	End Class

	Public Class action_pivotcache_savepassword
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' Pivot caches go through the same read and write paths; only this type check differs.
			If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
				Return True
			End If
			Return False

		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				Dim paramVal = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
				Dim elementObject = accessor.prev.result.Obj
				elementObject.SavePassword = paramVal
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim elementObject = accessor.prev.result.Obj
				Dim retobj = elementObject.SavePassword
				accessor.result = BooleanType.Result(retobj)
				accessor.resolved = True
			End If
			Return accessor.result

		End Function

	End Class

	Public Class action_querytable_savepassword
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' Query tables are the last of the four subjects, matching the last id in
			' SubjectTypeIds.
			If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
				Return True
			End If
			Return False

		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				Dim paramVal = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
				Dim elementObject = accessor.prev.result.Obj
				elementObject.SavePassword = paramVal
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim elementObject = accessor.prev.result.Obj
				Dim retobj = elementObject.SavePassword
				accessor.result = BooleanType.Result(retobj)
				accessor.resolved = True
			End If
			Return accessor.result

		End Function

	End Class

End Class
