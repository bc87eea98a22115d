' Exposes a boolean Ready member for Excel application values to the script resolver system,
' exported through MEF under the IElementResolver contract. InitializeMetadata registers a single
' action. That action accepts an element only when the preceding result carries the Excel
' application type id. It reads Ready from that result's object and stores it on the accessor as a
' boolean result.
Imports System.ComponentModel.Composition

<Export(GetType(common.IElementResolver))> _
Public Class ReadyResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim app_ready As New action_application_ready(Nothing)
		_actions.Add(app_ready)
	End Sub

	Public Class action_application_ready
		Inherits common.ElementResolverAction

		Public Sub New(ByVal attributes As common.ResolverActionAttributes)
			MyBase.new("application", attributes, ExcelApplicationType.Id, common.BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
													ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			' The subject's type id must equal the application id exactly; any other subject type
			' is declined here.
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
														ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
			Dim spreadsheet = accessor.prev.result.Obj
			Dim result = spreadsheet.Ready

			' Wrapping with BooleanType.Result and setting resolved completes this element, and
			' the same result is also returned to the caller.
			accessor.result = common.BooleanType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Ready"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelApplicationType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return common.BooleanType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Shared, so the id can be read without an instance; TypeId returns this same string.
			Return "excel.ready"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "ready"
		End Get
	End Property

End Class
