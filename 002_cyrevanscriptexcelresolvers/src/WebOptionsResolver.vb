' Gives scripts read access to the WebOptions object of an Excel Workbook. The exported resolver
' registers one action that links a Workbook subject to a WebOptions result. CanHandle accepts a
' step whose previous result is a Workbook. Execute reads WebOptions from the underlying object
' through late binding and wraps it as the Excel WebOptions type. Execute has no separate branch
' for assignment, so every call performs the read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


''' <summary>
''' The MEF Export makes the resolver discoverable as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WebOptionsResolver
	Inherits AbstractExcelResolver

	''//---------------------------------------------------------------
	''//	 metadata support
	''//---------------------------------------------------------------
	Protected Overrides Sub InitializeMetadata()
		' The only action, pairing the Workbook subject with the WebOptions result.
		Dim action_workbook_weboptions As New action_workbook_weboptions(ResolverActionAttributes.ReadWrite)
		_actions.Add(action_workbook_weboptions)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' Name is the member Execute reads from the Workbook object.
			Return "WebOptions"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' The subject id is the Workbook type, the same one tested in CanHandle.
			Return ExcelWorkbookType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelWebOptionsType.Id
		End Get
	End Property

	''//---------------------------------------------------------------
	''//	 Resolver parts
	''//---------------------------------------------------------------
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.weboptions"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' TypeId forwards to the shared Id string.
			Return WebOptionsResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "weboptions"
		End Get
	End Property


	''//---------------------------------------------------------------
	''//	 Actions
	''//---------------------------------------------------------------
	Public Class action_workbook_weboptions
		Inherits ElementResolverAction

		''//---------------------------------------------------------------
		''//	 constructions
		''//---------------------------------------------------------------
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' These ids must agree with SubjectTypeIds and ResultTypeIds of the outer resolver.
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelWebOptionsType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
			ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' Only a previous result typed as Workbook is accepted.
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True

			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver,
				ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' The Obj of the accepted Workbook result is the object read from.
			Dim obj As Object = accessor.prev.result.Obj
			' The read binds late, so the member is found on the COM object at run time.
			Dim res As Object = obj.WebOptions

			' Wrapping as the WebOptions type lets further steps resolve members of that object by
			' its type id.
			accessor.result = ExcelWebOptionsType.Result(res)
			' Marking the step resolved completes the single read path before the result is
			' returned.
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class

End Class
