' Resolves a workbook's SharedWorkspace into an Office shared-workspace result, using the Office
' type from cyrevan.script.office. One MEF-exported resolver registers a single action. That
' action accepts only when the previous element's result is a workbook. It then reads
' SharedWorkspace from the wrapped object by late binding, stores the wrapped value on the
' accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class SharedWorkspaceResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a1 As New action_workbook_sharedworkspace(ResolverActionAttributes.None)
		_actions.Add(a1)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "SharedWorkspace"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelWorkbookType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The result type comes from the Office namespace rather than the Excel types used for
			' the subject.
			Return OfficeSharedWorkspaceType.Id
		End Get
	End Property

	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.sharedworkspace"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "sharedworkspace"
		End Get
	End Property

#Region "Actions"

#Region "Workbook.SharedWorkspace"
	' Workbook.SharedWorkspace
	Class action_workbook_sharedworkspace
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, OfficeSharedWorkspaceType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Compares only the previous element's result type, and that result must already be
			' set.
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim xlObj As Object = accessor.prev.result.Obj
			' Late-bound read: the member is looked up on the workbook object at run time.
			Dim xlSharedWorkspace = xlObj.SharedWorkspace
			' The raw value is wrapped by OfficeSharedWorkspaceType.Result, stored on the accessor
			' and also returned.
			accessor.result = OfficeSharedWorkspaceType.Result(xlSharedWorkspace)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
#End Region

#End Region

End Class
