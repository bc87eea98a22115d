' Exposes the application's AutoFormatAsYouTypeReplaceHyperlinks flag to scripts as a boolean
' element that can be read and written. The resolver class is exported through MEF as an
' IElementResolver and describes the element by name, id, subject type and result type. Its one
' nested action does the actual work. When a script reaches the element, CanHandle checks that the
' preceding step produced an application object. Execute then either reads the flag into a boolean
' result or writes the supplied value and hands back the application object.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types
Imports cyrevan.script.common
Imports cyrevan.script.common.types

''' <summary>
''' Corresponds to excel object model  <see cref="AutoFormatAsYouTypeReplaceHyperlinks"></see>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class AutoFormatAsYouTypeReplaceHyperlinksResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers the single action for this element, built with the NORMAL attributes.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_application_autoformatasyoutypereplacehyperlinks As New action_application_autoformatasyoutypereplacehyperlinks(ResolverActionAttributes.NORMAL)
		_actions.Add(action_application_autoformatasyoutypereplacehyperlinks)

	End Sub


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoFormatAsYouTypeReplaceHyperlinks"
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

	''' <summary>
	''' Shared id returned again by TypeId, so the static and instance views of the resolver always
	''' agree.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.autoformatasyoutypereplacehyperlinks"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "autoformatasyoutypereplacehyperlinks"
		End Get
	End Property

	Public Class action_application_autoformatasyoutypereplacehyperlinks
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Passes the label "application" with the same subject and result ids that the
			' resolver reports in SubjectTypeIds and ResultTypeIds.
			MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Compares the previous step's type id by exact string equality; any other id returns
			' False.
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
				Return True
			End If

			Return False
		End Function


		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


			' In the setting branch the property is written, and the result becomes the previous
			' step's result, so an assignment expression yields the application object rather than
			' the assigned value.
			If accessor.isSettingValue Then
				Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim target As Object = accessor.prev.result.Obj
				' Late-bound assignment on an Object variable, resolved at run time against the
				' live object.
				target.AutoFormatAsYouTypeReplaceHyperlinks = val
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim target As Object = accessor.prev.result.Obj
				Dim value As Object = target.AutoFormatAsYouTypeReplaceHyperlinks
				' Reading wraps the raw property value as a boolean result; both branches set
				' resolved before returning.
				accessor.result = BooleanType.Result(value)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function

	End Class
End Class
