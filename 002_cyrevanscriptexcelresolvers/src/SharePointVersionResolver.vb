' Calls the application's SharePointVersion with a URL argument and returns the answer as an
' integer result. InitializeMetadata declares one action with one string parameter, bstrUrl. That
' parameter is attached to the action, and the action is then registered. At run time the action
' accepts only an Excel application subject, parses the first accessor parameter and passes it to
' the late-bound call.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SharePointVersionResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a1 As New action_application_sharepointversion(ResolverActionAttributes.None)
		' The parameter name and the StringType id describe the single argument that Execute later
		' reads from accessor.param1.
		Dim p1 As New ElementResolverParameter("bstrUrl", StringType.Id, False)
		a1.Add(p1)
		_actions.Add(a1)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "SharePointVersion"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelApplicationType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.sharepointversion"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "sharepointversion"
		End Get
	End Property

#Region "Actions"

#Region "Application.SharePointVersion"
	' Application.SharePointVersion
	Class action_application_sharepointversion
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Dereferences accessor.prev.result without a check, so a resolved previous element is
			' required.
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim xlObj As Object = accessor.prev.result.Obj
			' accessor.param1 is run through ScriptUtils.ParseAccessorParam and kept as Object, so
			' whatever that call yields reaches the late-bound call unchanged by this code.
			Dim bstrUrl As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			' SharePointVersion is invoked like a method with the URL argument, and the call is
			' bound at run time.
			Dim xlSharePointVersion = xlObj.SharePointVersion(bstrUrl)
			' IntegerType.Result receives the late-bound return value with no conversion in this
			' code.
			accessor.result = IntegerType.Result(xlSharePointVersion)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
#End Region

#End Region

End Class
