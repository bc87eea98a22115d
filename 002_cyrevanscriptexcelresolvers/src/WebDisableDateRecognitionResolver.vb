' Exposes the WebDisableDateRecognition flag of an Excel QueryTable to scripts for reading and
' writing. The exported resolver registers one action whose base-constructor ids mirror its
' QueryTable subject and Boolean result. CanHandle accepts a step only when the previous result is
' a QueryTable. Execute decides by accessor.isSettingValue whether to write the script value to
' the underlying object or read it back. Both operations use late binding on an Object variable.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


''' <summary>
''' MEF picks the class up through this Export as an IElementResolver implementation.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WebDisableDateRecognitionResolver
	Inherits AbstractExcelResolver

	''//---------------------------------------------------------------
	''//	 metadata support
	''//---------------------------------------------------------------
	Protected Overrides Sub InitializeMetadata()
		' The action is created ReadWrite and is the only entry added to _actions.
		Dim action_querytable_webdisabledaterecognition As _
			New action_querytable_webdisabledaterecognition(ResolverActionAttributes.ReadWrite)
		_actions.Add(action_querytable_webdisabledaterecognition)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' Execute accesses the same member name on the QueryTable.
			Return "WebDisableDateRecognition"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelQueryTableType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The result is declared Boolean, matching the wrapper applied to read values in
			' Execute.
			Return BooleanType.Id
		End Get
	End Property

	''//---------------------------------------------------------------
	''//	 Resolver parts
	''//---------------------------------------------------------------
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.webdisabledaterecognition"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' The shared Id and the instance TypeId return the same string by construction.
			Return WebDisableDateRecognitionResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "webdisabledaterecognition"
		End Get
	End Property


	''//---------------------------------------------------------------
	''//	 Actions
	''//---------------------------------------------------------------
	Public Class action_querytable_webdisabledaterecognition
		Inherits ElementResolverAction

		''//---------------------------------------------------------------
		''//	 constructions
		''//---------------------------------------------------------------
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' These ids must match the outer resolver's subject and result ids.
			MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
		End Sub

		''//---------------------------------------------------------------
		''//	 methods
		''//---------------------------------------------------------------
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
			ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' Acceptance depends only on the type id of the previous step's result.
			If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True

			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver,
				ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				' The value is obtained as BooleanVal and converted to a String via
				' ScriptUtils.UndoubleQuotes. Conversion back to the property's Boolean type is
				' left to the late-bound assignment that follows.
				Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

				Dim obj As Object = accessor.prev.result.Obj
				' Because obj is an Object, the property is located on the COM object at run time.
				obj.WebDisableDateRecognition = value

				' A write returns the QueryTable result, keeping the chain anchored on that table.
				accessor.result = accessor.prev.result
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim res As Object = obj.WebDisableDateRecognition

				' A read value becomes a Boolean result for any later step.
				accessor.result = BooleanType.Result(res)
			End If

			' Set and get both mark the step resolved here, so callers see it as handled either
			' way.
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class

End Class
