' Exposes a workbook's RevisionNumber to scripts as an integer element. MEF exports the class as
' an IElementResolver. InitializeMetadata registers one action in the inherited _actions list.
' That action accepts a step only when the previous step produced a workbook, then reads the
' property and stores an integer result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.context

<Export(GetType(IElementResolver))> _
Public Class RevisionNumberResolver 
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata() 
		Dim action_workbook_revisionnumber As New action_workbook_revisionnumber(0)
           _actions.Add(action_workbook_revisionnumber)
	End Sub

	Public Overrides ReadOnly Property Name As String
           Get
               Return "RevisionNumber"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
			Return ExcelWorkbookType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
			Return IntegerType.Id
           End Get
       End Property

	Public Shared ReadOnly Property Id as String
		Get
			Return "excel.revisionnumber"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
           Get
               Return "revisionnumber"
           End Get
	End Property
	
	Public Class action_workbook_revisionnumber 
		Inherits ElementResolverAction
	
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, 
										scope As Scope, 
										context As ElementContext, 
										accessor As ElementAccessor) As Boolean

			' Matching uses only the type id of the preceding result, so a chart, sheet or any
			' other subject returns False. Because it reads accessor.prev, a previous step must
			' exist.
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, 
									scope As Scope, 
									context As ElementContext, 
									accessor As ElementAccessor) As Object               

			' Execute never checks accessor.isSettingValue, so it always reads RevisionNumber and
			' wraps it with IntegerType.Result, even for an assignment.
			Dim 	subj = accessor.prev.result.Obj
			Dim  	o = 	subj.RevisionNumber
			accessor.result = IntegerType.Result(	o)
			' The accessor is marked resolved, and the same result object that was stored on it is
			' returned.
			accessor.resolved = True

			Return accessor.result  
		End Function
	End Class
	
End Class
