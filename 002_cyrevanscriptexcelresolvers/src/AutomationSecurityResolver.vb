' Exposes the application's AutomationSecurity setting to scripts as a value that can be read and
' written, typed as the Office automation-security type. The exported resolver describes the
' element and registers one action. That action accepts only an application subject. Unlike the
' boolean elements, a write takes the accessor's AnyVal, and a read wraps the value with the
' automation-security type instead of a boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types
Imports cyrevan.script.office
Imports cyrevan.script.common
Imports cyrevan.script.common.types

''' <summary>
''' Corresponds to excel object model  <see cref="AutomationSecurity"></see>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class AutomationSecurityResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers the single action for application subjects.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_application_automationsecurity As New action_application_automationsecurity(ResolverActionAttributes.NORMAL)
		_actions.Add(action_application_automationsecurity)

	End Sub


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutomationSecurity"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelApplicationType.Id
		End Get
	End Property

	''' <summary>
	''' The result type is the Office automation-security type, matching the wrapping in the read
	''' branch.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return OfficeMsoAutomationSecurityType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.automationsecurity"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "automationsecurity"
		End Get
	End Property

	Public Class action_application_automationsecurity
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The subject and result ids here match SubjectTypeIds and ResultTypeIds.
			MyBase.New("application", attributes, ExcelApplicationType.Id, OfficeMsoAutomationSecurityType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Exact comparison against the application type id; any other subject returns False.
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
				Return True
			End If

			Return False
		End Function


		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


			If accessor.isSettingValue Then
				' Takes AnyVal rather than BooleanVal, since this setting is not a boolean; the
				' value is unquoted and held as a String before assignment.
				Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				Dim target As Object = accessor.prev.result.Obj
				target.AutomationSecurity = val
				' Passing the previous result through keeps the application object as the value of
				' the assignment.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim target As Object = accessor.prev.result.Obj
				Dim value As Object = target.AutomationSecurity
				' The read branch wraps the late-bound property value with the automation-security
				' type's Result.
				accessor.result = OfficeMsoAutomationSecurityType.Result(value)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function

	End Class
End Class
