' Lets scripts read and write NumberFormatLinked as a boolean on three subject types: data label,
' data labels and tick labels. The resolver is exported through MEF as an IElementResolver and
' registers one nested action per subject type. The actions differ only in the subject type id
' they test and pass to the base constructor. For each access, CanHandle compares the previous
' result's type id with the action's subject type. Execute then either assigns the property and
' returns the original subject, or reads it and returns a boolean result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
   Public Class NumberFormatLinkedResolver
	Inherits AbstractExcelResolver
	Protected Overrides Sub InitializeMetadata()
		REM //
		REM // action : datalabel.NumberFormatLinked
		REM //
		Dim actDataLabelNumberFormatLinked As action_datalabel_numberformatlinked = New action_datalabel_numberformatlinked(0)
		' All three actions are created with attribute value 0 and added to the inherited _actions
		' list. The order of registration follows the order of the ids in SubjectTypeIds.
		_actions.Add(actDataLabelNumberFormatLinked)
		REM //
		REM // action : datalabels.NumberFormatLinked
		REM //
		Dim actDataLabelsNumberFormatLinked As action_datalabels_numberformatlinked = New action_datalabels_numberformatlinked(0)
		_actions.Add(actDataLabelsNumberFormatLinked)
		REM //
		REM // action : ticklabels.NumberFormatLinked
		REM //
		Dim actTickLabelsNumberFormatLinked As action_ticklabels_numberformatlinked = New action_ticklabels_numberformatlinked(0)
		_actions.Add(actTickLabelsNumberFormatLinked)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "NumberFormatLinked"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' The ids are joined with commas in registration order. For example, if the ids were
			' "a", "b" and "c", the result would be "a,b,c". Each entry must match the subject
			' type that one action's CanHandle tests, otherwise the advertised types and the
			' handled types diverge.
			Return ExcelDataLabelType.Id + "," + ExcelDataLabelsType.Id + "," + ExcelTickLabelsType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.BooleanType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.numberformatlinked"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "numberformatlinked"
		End Get
	End Property
	
	Public Class action_datalabel_numberformatlinked
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, cyrevan.script.common.BooleanType.Id)
		End Sub
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only a previous result of the single data-label type is accepted here; the plural
			' data-labels type is handled by its own action below.
			If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
				Return True
			Else 
				Return False
			End If
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				
				Dim subject = accessor.prev.result.Obj
				
				subject.NumberFormatLinked = newValue
				
				' A write returns the data label itself, not the flag, so a chained access keeps
				' working on the same label.
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim subject = accessor.prev.result.Obj
				
				Dim value = subject.NumberFormatLinked
				' A read wraps the property value as a script boolean result, which matches the
				' BooleanType id given to the base constructor.
				accessor.result = cyrevan.script.common.BooleanType.Result(value)
				accessor.resolved = true
			End If
			Return accessor.result
		End Function
	End Class
	
	Public Class action_datalabels_numberformatlinked
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The subject type id differs from the single-label action, so the same property name
			' is routed to a different action depending on the previous result's type.
			MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, cyrevan.script.common.BooleanType.Id)
		End Sub
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' This test is exclusive to the data-labels type id. At most one of the three actions
			' accepts a given result, provided the three type ids differ.
			If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
				Return True
			Else 
				Return False
			End If
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				
				Dim subject = accessor.prev.result.Obj
				
				subject.NumberFormatLinked = newValue
				
				' As with the other two actions, a write returns the previous result unchanged.
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim subject = accessor.prev.result.Obj
				
				Dim value = subject.NumberFormatLinked
				accessor.result = cyrevan.script.common.BooleanType.Result(value)
				accessor.resolved = true
			End If
			Return accessor.result
		End Function
	End Class
	
	Public Class action_ticklabels_numberformatlinked
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The base constructor receives the tick-labels subject type and the boolean result
			' type; these must agree with the ids listed by the resolver.
			MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, cyrevan.script.common.BooleanType.Id)
		End Sub
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only tick-labels results pass; resolver, scope and context are not consulted.
			If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then
				Return True
			Else 
				Return False
			End If
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				
				Dim subject = accessor.prev.result.Obj
				
				subject.NumberFormatLinked = newValue
				
				' Returning the tick-labels subject after a write keeps the chain on that subject
				' instead of switching to the assigned value.
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim subject = accessor.prev.result.Obj
				
				Dim value = subject.NumberFormatLinked
				' The property value is read from the underlying object and wrapped as a script
				' boolean.
				accessor.result = cyrevan.script.common.BooleanType.Result(value)
				accessor.resolved = true
			End If
			Return accessor.result
		End Function
	End Class
	
End Class
