' Lets scripts read and write a NullString property on pivot-table values. The class is exported
' through MEF as an IElementResolver and registers one nested action in InitializeMetadata. It
' advertises the pivot-table subject type and the string result type that this action works with.
' At run time CanHandle first checks that the previous element in the access chain produced a
' pivot table. Execute then either assigns the property on that object or reads it.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
   Public Class NullStringResolver
	Inherits AbstractExcelResolver
	Protected Overrides Sub InitializeMetadata()
		REM //
		REM // action : pivottable.NullString
		REM //
		Dim actPivotTableNullString As action_pivottable_nullstring = New action_pivottable_nullstring(0)
		' The action is built with attribute value 0 and appended to the inherited _actions list,
		' which is how this resolver makes it available.
		_actions.Add(actPivotTableNullString)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "NullString"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelPivotTableType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.StringType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.nullstring"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "nullstring"
		End Get
	End Property
	
	Public Class action_pivottable_nullstring
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, cyrevan.script.common.StringType.Id)
		End Sub
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only the type id of the previous result decides the match; resolver, scope and
			' context are ignored, and accessor.prev must already carry a result.
			If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
				Return True
			Else 
				Return False
			End If
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' The incoming script string goes through ScriptUtils.UndoubleQuotes before it is
				' assigned to the subject.
				Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				
				Dim subject = accessor.prev.result.Obj
				
				subject.NullString = newValue
				
				' After a write the result stays the pivot table itself rather than the new
				' string, so a chained access continues on the same subject.
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim subject = accessor.prev.result.Obj
				
				Dim value = subject.NullString
				' A read wraps the current property value as a script string result and marks the
				' accessor resolved, so no other action needs to run.
				accessor.result = cyrevan.script.common.StringType.Result(value)
				accessor.resolved = true
			End If
			Return accessor.result
		End Function
	End Class
	
End Class
