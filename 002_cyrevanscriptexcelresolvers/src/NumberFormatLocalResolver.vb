' Lets scripts read and write NumberFormatLocal on six subject types: cell format, data label,
' data labels, range, style and tick labels. The class is exported through MEF as an
' IElementResolver and registers one nested action per subject type. Each action checks in
' CanHandle whether the previous step in the access chain produced its subject type. Execute then
' assigns the property and returns the subject, or reads it and wraps the value. Five actions work
' with an ObjectType result. The style action reads StrVal and produces a StringType result
' instead, so the resolver advertises both result types.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
   Public Class NumberFormatLocalResolver
	Inherits AbstractExcelResolver
	Protected Overrides Sub InitializeMetadata()
		REM //
		REM // action : cellformat.NumberFormatLocal
		REM //
		Dim actCellFormatNumberFormatLocal As action_cellformat_numberformatlocal = New action_cellformat_numberformatlocal(0)
		' Every action is created with attribute value 0 and appended to the inherited _actions
		' list. The six actions are registered in the same order as the ids in SubjectTypeIds.
		_actions.Add(actCellFormatNumberFormatLocal)
		REM //
		REM // action : datalabel.NumberFormatLocal
		REM //
		Dim actDataLabelNumberFormatLocal As action_datalabel_numberformatlocal = New action_datalabel_numberformatlocal(0)
		_actions.Add(actDataLabelNumberFormatLocal)
		REM //
		REM // action : datalabels.NumberFormatLocal
		REM //
		Dim actDataLabelsNumberFormatLocal As action_datalabels_numberformatlocal = New action_datalabels_numberformatlocal(0)
		_actions.Add(actDataLabelsNumberFormatLocal)
		REM //
		REM // action : range.NumberFormatLocal
		REM //
		Dim actRangeNumberFormatLocal As action_range_numberformatlocal = New action_range_numberformatlocal(0)
		' The range action is registered like the others; its CanHandle test is the only thing
		' that ties it to range results.
		_actions.Add(actRangeNumberFormatLocal)
		REM //
		REM // action : style.NumberFormatLocal
		REM //
		Dim actStyleNumberFormatLocal As action_style_numberformatlocal = New action_style_numberformatlocal(0)
		_actions.Add(actStyleNumberFormatLocal)
		REM //
		REM // action : ticklabels.NumberFormatLocal
		REM //
		Dim actTickLabelsNumberFormatLocal As action_ticklabels_numberformatlocal = New action_ticklabels_numberformatlocal(0)
		_actions.Add(actTickLabelsNumberFormatLocal)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "NumberFormatLocal"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Six ids are joined with commas in registration order, for example "cf,dl,dls,r,s,tl"
			' if those were the ids. A new subject type needs an entry here and an action in
			' InitializeMetadata.
			Return ExcelCellFormatType.Id + "," + ExcelDataLabelType.Id + "," + ExcelDataLabelsType.Id + "," + ExcelRangeType.Id + "," + ExcelStyleType.Id + "," + ExcelTickLabelsType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' Both result ids are listed because five actions return ObjectType results while the
			' style action returns a StringType result.
			Return cyrevan.script.common.ObjectType.Id + "," + cyrevan.script.common.StringType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.numberformatlocal"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "numberformatlocal"
		End Get
	End Property
	
	Public Class action_cellformat_numberformatlocal
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, cyrevan.script.common.ObjectType.Id)
		End Sub
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' The match depends only on the previous result's type id. If the six type ids differ,
			' at most one action here accepts a given result.
			If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then
				Return True
			Else 
				Return False
			End If
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' The cell-format action passes the value's AnyVal through
				' ScriptUtils.UndoubleQuotes into a String before the assignment.
				Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				
				Dim subject = accessor.prev.result.Obj
				
				subject.NumberFormatLocal = newValue
				
				' A write returns the cell format itself, so a chained access continues on that
				' subject rather than on the new format string.
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim subject = accessor.prev.result.Obj
				
				Dim value = subject.NumberFormatLocal
				' A read wraps the property value as a generic ObjectType result, which matches
				' the result id given to this action's base constructor.
				accessor.result = cyrevan.script.common.ObjectType.Result(value)
				accessor.resolved = true
			End If
			Return accessor.result
		End Function
	End Class
	
	Public Class action_datalabel_numberformatlocal
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' This action is the same as the cell-format one except for the subject type id passed
			' here and tested in CanHandle.
			MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, cyrevan.script.common.ObjectType.Id)
		End Sub
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
				Return True
			Else 
				Return False
			End If
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				
				Dim subject = accessor.prev.result.Obj
				
				subject.NumberFormatLocal = newValue
				
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim subject = accessor.prev.result.Obj
				
				Dim value = subject.NumberFormatLocal
				accessor.result = cyrevan.script.common.ObjectType.Result(value)
				accessor.resolved = true
			End If
			Return accessor.result
		End Function
	End Class
	
	Public Class action_datalabels_numberformatlocal
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, cyrevan.script.common.ObjectType.Id)
		End Sub
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only data-labels results are accepted; single data-label results go to the action
			' above.
			If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
				Return True
			Else 
				Return False
			End If
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				
				Dim subject = accessor.prev.result.Obj
				
				subject.NumberFormatLocal = newValue
				
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim subject = accessor.prev.result.Obj
				
				Dim value = subject.NumberFormatLocal
				accessor.result = cyrevan.script.common.ObjectType.Result(value)
				accessor.resolved = true
			End If
			Return accessor.result
		End Function
	End Class
	
	Public Class action_range_numberformatlocal
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Range subjects are paired with an ObjectType result, like the chart-label actions.
			MyBase.New("range", attributes, ExcelRangeType.Id, cyrevan.script.common.ObjectType.Id)
		End Sub
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' A previous result of any type other than range is declined here, so another action
			' or resolver must handle it.
			If accessor.prev.result.TypeId = ExcelRangeType.Id Then
				Return True
			Else 
				Return False
			End If
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				
				Dim subject = accessor.prev.result.Obj
				
				subject.NumberFormatLocal = newValue
				
				' Returning the range after a write keeps the access chain on the range.
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim subject = accessor.prev.result.Obj
				
				Dim value = subject.NumberFormatLocal
				accessor.result = cyrevan.script.common.ObjectType.Result(value)
				accessor.resolved = true
			End If
			Return accessor.result
		End Function
	End Class
	
	Public Class action_style_numberformatlocal
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Unlike the other five actions, the style action declares StringType as its result
			' type.
			MyBase.New("style", attributes, ExcelStyleType.Id, cyrevan.script.common.StringType.Id)
		End Sub
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelStyleType.Id Then
				Return True
			Else 
				Return False
			End If
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' For styles the assigned value comes from StrVal rather than AnyVal before it
				' passes through UndoubleQuotes.
				Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				
				Dim subject = accessor.prev.result.Obj
				
				subject.NumberFormatLocal = newValue
				
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim subject = accessor.prev.result.Obj
				
				Dim value = subject.NumberFormatLocal
				' The read is wrapped as a StringType result, consistent with the type passed to
				' this action's base constructor.
				accessor.result = cyrevan.script.common.StringType.Result(value)
				accessor.resolved = true
			End If
			Return accessor.result
		End Function
	End Class
	
	Public Class action_ticklabels_numberformatlocal
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The tick-labels action goes back to the ObjectType result used by the non-style
			' actions.
			MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, cyrevan.script.common.ObjectType.Id)
		End Sub
		
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only tick-labels results pass this check.
			If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then
				Return True
			Else 
				Return False
			End If
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				
				Dim subject = accessor.prev.result.Obj
				
				subject.NumberFormatLocal = newValue
				
				' After a write the tick-labels subject is returned unchanged as the result.
				accessor.result = accessor.prev.result
				accessor.resolved = true
			Else 
				Dim subject = accessor.prev.result.Obj
				
				Dim value = subject.NumberFormatLocal
				' The tick-labels value is wrapped as an ObjectType result, and the accessor is
				' marked resolved so no other action needs to run.
				accessor.result = cyrevan.script.common.ObjectType.Result(value)
				accessor.resolved = true
			End If
			Return accessor.result
		End Function
	End Class
	
End Class
