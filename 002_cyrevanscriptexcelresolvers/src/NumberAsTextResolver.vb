' Lets scripts read and write a NumberAsText flag on error-checking-options values. The class is
' exported through MEF as an IElementResolver and registers a single nested action. It reports the
' error-checking-options type as its subject and the script boolean type as its result. The action
' accepts an access only when the previous step in the chain yielded that options type. It then
' assigns or reads the property on the underlying object.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
   Public Class NumberAsTextResolver
	Inherits AbstractExcelResolver
	Protected Overrides Sub InitializeMetadata()
		REM //
		REM // action : errorcheckingoptions.NumberAsText
		REM //
		Dim actErrorCheckingOptionsNumberAsText As action_errorcheckingoptions_numberastext = New action_errorcheckingoptions_numberastext(0)
		' Attribute value 0 is passed unchanged to the action; the action then joins the inherited
		' _actions list.
		_actions.Add(actErrorCheckingOptionsNumberAsText)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "NumberAsText"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelErrorCheckingOptionsType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.BooleanType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.numberastext"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "numberastext"
		End Get
	End Property
	
	Public Class action_errorcheckingoptions_numberastext
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("errorcheckingoptions", attributes, ExcelErrorCheckingOptionsType.Id, cyrevan.script.common.BooleanType.Id)
		End Sub
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' The match depends only on the previous result's type id, so any other subject type
			' is left for other resolvers.
			If accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id Then
				Return True
			Else 
				Return False
			End If
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				
				Dim subject = accessor.prev.result.Obj
				
				subject.NumberAsText = newValue
				
				' A write hands back the options object that was the subject, not the assigned
				' value, so further member access in the same chain still targets that object.
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim subject = accessor.prev.result.Obj
				
				Dim value = subject.NumberAsText
				' A read takes whatever the NumberAsText property returns and wraps it as a script
				' boolean result.
				accessor.result = cyrevan.script.common.BooleanType.Result(value)
				accessor.resolved = true
			End If
			Return accessor.result
		End Function
	End Class
	
End Class
