' Resolves the RecentFiles member of an Excel application value into a recent-files collection
' result, exported through MEF as an IElementResolver. Its one action checks that the previous
' step produced an application and reads RecentFiles from that object. It wraps the value with
' ExcelRecentFilesType.Result, so the next step sees the recent-files type id instead of a generic
' object. Unlike the scalar resolvers, this one derives from AbstractExcelCollectionResolver.
Imports System.ComponentModel.Composition

<Export(GetType(common.IElementResolver))> _
Public Class RecentFilesResolver
	Inherits AbstractExcelCollectionResolver

	Protected Overrides Sub InitializeMetadata()
		Dim recentfiles As New action_application_recentfiles(Nothing)
		_actions.Add(recentfiles)
	End Sub

	Public Class action_application_recentfiles
		Inherits common.ElementResolverAction

		Public Sub New(ByVal attributes As common.ResolverActionAttributes)
			MyBase.new("application", attributes, ExcelApplicationType.Id, ExcelRecentFilesType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
													ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
														ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
			Dim spreadsheet = accessor.prev.result.Obj
			Dim result = spreadsheet.RecentFiles

			' The collection type id set here is what a following element's CanHandle compares
			' against, so a different wrapper would change which members can follow.
			accessor.result = ExcelRecentFilesType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "RecentFiles"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelApplicationType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelRecentFilesType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.recentfiles"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "recentfiles"
		End Get
	End Property

End Class
