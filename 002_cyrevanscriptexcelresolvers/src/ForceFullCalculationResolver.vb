' Binds the script element ForceFullCalculation to the ForceFullCalculation member of an Excel
' workbook object produced by the previous element. InitializeMetadata registers one nested action
' on the exported resolver. The action accepts only a workbook predecessor. It either assigns the
' incoming flag or reads it back as a Boolean result. After a write the workbook result itself
' remains the accessor's result, so chaining continues on the workbook.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ForceFullCalculationResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_workbook_forcefullcalculation As New action_workbook_forcefullcalculation(0)
		_actions.Add(action_workbook_forcefullcalculation)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "ForceFullCalculation"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWorkbookType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.forcefullcalculation"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "forcefullcalculation"
		End Get
	End Property

	Public Class action_workbook_forcefullcalculation
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
		End Sub

		''' <summary>
		''' The previous result must carry the workbook type id; any other subject makes this action
		''' decline the element.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
			Return False
		End Function

		Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim oSrc As Object
			If accessor.isSettingValue Then
				' The Boolean input is read through BooleanVal, passed through UndoubleQuotes and
				' held as a String. The late-bound assignment below leaves conversion to the
				' property's type to the runtime.
				Dim value1 As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				oSrc = accessor.prev.result.Obj
				oSrc.ForceFullCalculation = value1
				' Returning the previous result keeps the workbook as the subject for whatever
				' follows in the chain.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				oSrc = accessor.prev.result.Obj
				Dim value1 As Object = oSrc.ForceFullCalculation
				' The late-bound read yields an Object, which BooleanType.Result wraps as the
				' Boolean-typed result.
				accessor.result = BooleanType.Result(value1)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function

	End Class

End Class
