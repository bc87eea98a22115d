' Provides a Save element for Excel workbooks. Its single action accepts a step whose previous
' result is a workbook, calls Save on that object, and produces an empty result.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SaveResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_workbook_save = New action_workbook_save(0)
		_actions.Add(action_workbook_save)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Save"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWorkbookType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return EmptyType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.save"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "save"
		End Get
	End Property

	Public Class action_workbook_save
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' Only an exact workbook type id qualifies; any other subject gets False here.
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
				Return True
			End If
			Return False

		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			Dim elementObject = accessor.prev.result.Obj
			' No accessor parameters are read, so any arguments written in the script are not
			' passed to Save.
			elementObject.Save()
			' The result is replaced with an empty value rather than the workbook, matching
			' ResultTypeIds. The next step therefore sees the empty type instead of the workbook.
			accessor.result = EmptyType.Result()
			accessor.resolved = True
			Return accessor.result

		End Function

	End Class

End Class
