' Lets scripts invoke the WebPagePreview method on an Excel Workbook. The exported resolver
' registers one action for a Workbook subject with an Empty result type. CanHandle accepts the
' step only after a Workbook result. Execute calls the method through late binding and produces an
' Empty result, since the call yields no value to carry forward. The step is marked resolved in
' all cases.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


''' <summary>
''' MEF finds this class through its Export as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WebPagePreviewResolver
	Inherits AbstractExcelResolver

	''//---------------------------------------------------------------
	''//	 metadata support
	''//---------------------------------------------------------------
	Protected Overrides Sub InitializeMetadata()
		' The single action maps a Workbook subject to an Empty result.
		Dim action_workbook_webpagepreview As New action_workbook_webpagepreview(ResolverActionAttributes.ReadWrite)
		_actions.Add(action_workbook_webpagepreview)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' Name matches the method that Execute invokes on the Workbook.
			Return "WebPagePreview"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelWorkbookType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' An Empty result id is declared because the invoked method returns nothing that
			' Execute keeps.
			Return EmptyType.Id
		End Get
	End Property

	''//---------------------------------------------------------------
	''//	 Resolver parts
	''//---------------------------------------------------------------
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.webpagepreview"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' The instance TypeId returns the shared Id.
			Return WebPagePreviewResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "webpagepreview"
		End Get
	End Property


	''//---------------------------------------------------------------
	''//	 Actions
	''//---------------------------------------------------------------
	Public Class action_workbook_webpagepreview
		Inherits ElementResolverAction

		''//---------------------------------------------------------------
		''//	 constructions
		''//---------------------------------------------------------------
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The Empty result id here matches the EmptyType.Result produced in Execute.
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
			ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' The only check is that the previous result is a Workbook.
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True

			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver,
				ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Obj of the accepted Workbook result is the target of the call.
			Dim obj As Object = accessor.prev.result.Obj
			' This late-bound call is dispatched at run time on the COM object, and any failure
			' surfaces here.
			obj.WebPagePreview()

			' Any value from the call is discarded, and an Empty result is recorded instead.
			accessor.result = EmptyType.Result()
			' The step is flagged resolved, so callers treat the invocation as handled.
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class

End Class
