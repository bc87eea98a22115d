' Exposes the application's AutoPercentEntry flag to scripts as a boolean that can be read and
' written. The exported resolver describes the element and registers one action. The action
' matches only when the previous step produced an application object. Execute then reads the flag
' into a boolean result, or writes the given value and passes the application object through as
' the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types
Imports cyrevan.script.common
Imports cyrevan.script.common.types

''' <summary>
''' Corresponds to excel object model  <see cref="AutoPercentEntry"></see>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class AutoPercentEntryResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers the only action for this element.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_application_autopercententry As New action_application_autopercententry(ResolverActionAttributes.NORMAL)
		_actions.Add(action_application_autopercententry)

	End Sub


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoPercentEntry"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelApplicationType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.autopercententry"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "autopercententry"
		End Get
	End Property

	Public Class action_application_autopercententry
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Passes the label "application" with the application subject id and the boolean
			' result id used by the resolver metadata.
			MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Compares the previous step's type id for exact equality with the application type.
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
				Return True
			End If

			Return False
		End Function


		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


			' Selects between write and read by the accessor's isSettingValue flag.
			If accessor.isSettingValue Then
				' The boolean value goes through UndoubleQuotes and is stored as a String before
				' assignment.
				Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim target As Object = accessor.prev.result.Obj
				target.AutoPercentEntry = val
				' Returning the previous result means an assignment evaluates to the application
				' object, not to the flag.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim target As Object = accessor.prev.result.Obj
				Dim value As Object = target.AutoPercentEntry
				' A read wraps the late-bound property value as a boolean result.
				accessor.result = BooleanType.Result(value)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function

	End Class
End Class
