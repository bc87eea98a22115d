' Lets scripts read and assign the WebPreFormattedTextToColumns flag of an Excel QueryTable. The
' exported resolver names a QueryTable subject and a Boolean result, and registers one ReadWrite
' action with the same pair of ids. CanHandle accepts the step only when the prior result is a
' QueryTable. Execute uses accessor.isSettingValue to choose between writing the script value onto
' the underlying object and reading it back as a Boolean. Both paths use late binding.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


''' <summary>
''' Exported to MEF as an IElementResolver, so it is found by composition.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WebPreFormattedTextToColumnsResolver
	Inherits AbstractExcelResolver

	''//---------------------------------------------------------------
	''//	 metadata support
	''//---------------------------------------------------------------
	Protected Overrides Sub InitializeMetadata()
		' One action is registered, holding the QueryTable-to-Boolean mapping.
		Dim action_querytable_webpreformattedtexttocolumns As _
			New action_querytable_webpreformattedtexttocolumns(ResolverActionAttributes.ReadWrite)
		_actions.Add(action_querytable_webpreformattedtexttocolumns)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' Execute accesses the member with this same name.
			Return "WebPreFormattedTextToColumns"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelQueryTableType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' Boolean is both the declared result and the wrapper for values read in Execute.
			Return BooleanType.Id
		End Get
	End Property

	''//---------------------------------------------------------------
	''//	 Resolver parts
	''//---------------------------------------------------------------
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.webpreformattedtexttocolumns"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' TypeId and the shared Id always return the same string.
			Return WebPreFormattedTextToColumnsResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "webpreformattedtexttocolumns"
		End Get
	End Property


	''//---------------------------------------------------------------
	''//	 Actions
	''//---------------------------------------------------------------
	Public Class action_querytable_webpreformattedtexttocolumns
		Inherits ElementResolverAction

		''//---------------------------------------------------------------
		''//	 constructions
		''//---------------------------------------------------------------
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' These ids must stay aligned with the resolver's SubjectTypeIds and ResultTypeIds.
			MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
		End Sub

		''//---------------------------------------------------------------
		''//	 methods
		''//---------------------------------------------------------------
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
			ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' Only the previous result's type id is tested to accept the step.
			If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True

			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver,
				ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				' The value comes from BooleanVal and is converted to a String by
				' ScriptUtils.UndoubleQuotes. The late-bound assignment then converts it to the
				' property's own type.
				Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

				Dim obj As Object = accessor.prev.result.Obj
				' Member lookup and value conversion happen at run time, because obj is an Object.
				obj.WebPreFormattedTextToColumns = value

				' After a write the QueryTable result is passed on unchanged.
				accessor.result = accessor.prev.result
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim res As Object = obj.WebPreFormattedTextToColumns

				' The read value is wrapped as a Boolean result.
				accessor.result = BooleanType.Result(res)
			End If

			' The resolved flag is set on both the set and get paths.
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class

End Class
