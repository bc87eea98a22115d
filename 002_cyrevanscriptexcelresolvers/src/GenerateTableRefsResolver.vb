' Exposes the GenerateTableRefs setting of an Excel application as an element that scripts can
' read or assign. It is typed with ExcelXlGenerateTableRefsType rather than a plain Boolean. MEF
' exports the resolver as an IElementResolver, and InitializeMetadata registers its action. The
' action accepts a step only when the previous step produced an Excel application. Execute assigns
' or reads the property on that object and always marks the accessor resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))>
Public Class GenerateTableRefsResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		' Nothing is passed for the attributes, so the action carries no ResolverActionAttributes.
		Dim action_application_generatetablerefs As New action_application_generatetablerefs(Nothing)

		_actions.Add(action_application_generatetablerefs)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "GenerateTableRefs"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelApplicationType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlGenerateTableRefsType.Id
		End Get
	End Property
	
	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.generatetablerefs"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "generatetablerefs"
		End Get
	End Property
	
	Public Class action_application_generatetablerefs
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			' The "application" key and the subject and result type ids bind this action to Excel
			' application subjects.
			MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelXlGenerateTableRefsType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			
			If accessor.isSettingValue Then
				
				' The assigned value is taken through AnyVal rather than BooleanVal, so values of
				' other script types are passed to the property as well.
				Dim v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				Dim obj = accessor.prev.result.Obj
			
				obj.GenerateTableRefs = v
				
				' After an assignment the result stays the application object, not the value that
				' was set.
				accessor.result = accessor.prev.result
			
				accessor.resolved = True
				
			Else
				
				Dim obj = accessor.prev.result.Obj
				Dim res = obj.GenerateTableRefs()
			
				' A read wraps the raw value in the table-references result type declared by
				' ResultTypeIds.
				accessor.result = ExcelXlGenerateTableRefsType.Result(res)
			
				accessor.resolved = True
				
			End If
			
			Return accessor.result
		End Function
		 
	End Class

End Class
