' Runs the RecheckSmartTags method on an Excel workbook value as a script call that has no
' arguments and returns nothing. The single action accepts a previous result typed as a workbook
' and invokes the method on its object for its effect. It then records an empty result so the
' element still counts as resolved.
Imports System.ComponentModel.Composition

<Export(GetType(common.IElementResolver))> _
Public Class RecheckSmartTagsResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim rechecksmarttags As New action_workbook_rechecksmarttags(Nothing)
		_actions.Add(rechecksmarttags)
	End Sub

	Public Class action_workbook_rechecksmarttags
		Inherits common.ElementResolverAction

		Public Sub New(ByVal attributes As common.ResolverActionAttributes)
			MyBase.new("workbook", attributes, ExcelWorkbookType.Id, common.EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
													ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
														ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
			Dim spreadsheet = accessor.prev.result.Obj
			' Called only for its side effect; nothing is captured from the call.
			spreadsheet.RecheckSmartTags()

			' EmptyType.Result matches the declared ResultTypeIds and gives the element a result
			' even though the call yields none.
			accessor.result = common.EmptyType.Result()
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "RecheckSmartTags"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWorkbookType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return common.EmptyType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.rechecksmarttags"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "rechecksmarttags"
		End Get
	End Property

End Class
