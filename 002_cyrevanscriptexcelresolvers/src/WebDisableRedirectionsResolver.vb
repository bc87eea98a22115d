' Provides script read and write access to the WebDisableRedirections flag of an Excel QueryTable.
' The exported resolver declares QueryTable as its subject and Boolean as its result, and adds a
' single ReadWrite action in InitializeMetadata. CanHandle checks that the previous result is a
' QueryTable. Execute then either assigns the script value to the property or reads it and wraps
' it as a Boolean. Both are done through late binding on the result's Obj.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


''' <summary>
''' Discovery is through MEF, which exports the class under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WebDisableRedirectionsResolver
	Inherits AbstractExcelResolver

	''//---------------------------------------------------------------
	''//	 metadata support
	''//---------------------------------------------------------------
	Protected Overrides Sub InitializeMetadata()
		' This one action carries the QueryTable-to-Boolean mapping for the property.
		Dim action_querytable_webdisableredirections As _
			New action_querytable_webdisableredirections(ResolverActionAttributes.ReadWrite)
		_actions.Add(action_querytable_webdisableredirections)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' Name is the same member that Execute gets and sets.
			Return "WebDisableRedirections"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelQueryTableType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The declared Boolean result agrees with the wrapper used in Execute's read branch.
			Return BooleanType.Id
		End Get
	End Property

	''//---------------------------------------------------------------
	''//	 Resolver parts
	''//---------------------------------------------------------------
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.webdisableredirections"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' TypeId returns the shared Id, so the two cannot differ.
			Return WebDisableRedirectionsResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "webdisableredirections"
		End Get
	End Property


	''//---------------------------------------------------------------
	''//	 Actions
	''//---------------------------------------------------------------
	Public Class action_querytable_webdisableredirections
		Inherits ElementResolverAction

		''//---------------------------------------------------------------
		''//	 constructions
		''//---------------------------------------------------------------
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' These ids must agree with SubjectTypeIds, ResultTypeIds and the check in CanHandle.
			MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
		End Sub

		''//---------------------------------------------------------------
		''//	 methods
		''//---------------------------------------------------------------
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
			ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' Only the previous result's type id is compared, and scope and context are not
			' consulted.
			If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True

			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver,
				ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				' BooleanVal supplies the value, which ScriptUtils.UndoubleQuotes converts to a
				' String. Turning that string into the property's Boolean is left to late binding.
				Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

				Dim obj As Object = accessor.prev.result.Obj
				' This assignment binds late, so an unknown member or unconvertible value raises
				' an error at run time.
				obj.WebDisableRedirections = value

				' Writing yields the unchanged QueryTable result, not the new flag.
				accessor.result = accessor.prev.result
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim res As Object = obj.WebDisableRedirections

				' Reading yields a Boolean result carrying BooleanType.Id.
				accessor.result = BooleanType.Result(res)
			End If

			' Both branches set the resolved flag before the stored result is returned.
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class

End Class
