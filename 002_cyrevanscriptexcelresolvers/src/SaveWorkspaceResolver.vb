' Provides a SaveWorkspace element for the Excel application object, with one Filename parameter
' registered in metadata. Execute picks a call form by the number of arguments: with none, it
' calls SaveWorkspace without arguments; with one, it passes the parsed argument through.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SaveWorkspaceResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_application_saveworkspace = New action_application_saveworkspace(0)
		Dim element_parameter1 = New ElementResolverParameter("Filename", ObjectType.Id, False)
		action_application_saveworkspace.Add(element_parameter1)
		_actions.Add(action_application_saveworkspace)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "SaveWorkspace"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelApplicationType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return EmptyType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.saveworkspace"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "saveworkspace"
		End Get
	End Property

	Public Class action_application_saveworkspace
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
				Return True
			End If
			Return False

		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Dispatch depends on how many arguments were supplied. For example, SaveWorkspace
			' with one filename takes the second branch. With two or more, neither branch runs,
			' resolved is not set here, and the method returns whatever accessor.result already
			' held.
			If accessor.Has0Params Then
				Dim elementObject = accessor.prev.result.Obj
				elementObject.SaveWorkspace()
				' The application result is passed on even though ResultTypeIds names the empty
				' type, so a following step still sees the application.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			ElseIf accessor.Has1Params Then
				Dim elementObject = accessor.prev.result.Obj
				' The raw script argument goes through ScriptUtils.ParseAccessorParam before being
				' handed to SaveWorkspace.
				Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
				elementObject.SaveWorkspace(param1)
				accessor.result = accessor.prev.result
				accessor.resolved = True
			End If
			Return accessor.result

		End Function

	End Class

End Class
