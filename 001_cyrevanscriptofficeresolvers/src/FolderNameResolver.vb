' Reads the FolderName of a shared workspace folder object and returns it as a string. The single
' action accepts only previous results typed OfficeSharedWorkspaceFolderType. Execute does not
' consult isSettingValue, so every call takes the read path and wraps the property in a StringType
' result.
#Region "Imports directives"
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
#End Region

#Region "Resolver FolderName"
''' <summary>
''' Resolver FolderName
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class FolderNameResolver
	Inherits AbstractOfficeResolver

	#Region "Actions of Resolver FolderName"
	Public Class action_sharedworkspacefolder_foldername
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("sharedworkspacefolder", attributes, OfficeSharedWorkspaceFolderType.Id, StringType.Id)
		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only an exact match on the subject type id is accepted, and any other previous
			' result is left for other resolvers.
			If accessor.prev.result.TypeId = OfficeSharedWorkspaceFolderType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' get $this value
			Dim m_this = accessor.prev.result.Obj
			' get value
			Dim value = m_this.FolderName
			' Wrapping with StringType ties the value to the same StringType id declared as this
			' action's and the resolver's result type.
			accessor.result = StringType.Result(value)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	#End Region
	

	#Region "Resolver FolderName Initialization"
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "FolderName"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeSharedWorkspaceFolderType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return StringType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.foldername"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "foldername"
		End Get
	End Property

	Protected Overrides Sub InitializeMetadata()
		' add action action_sharedworkspacefolder_foldername
		Dim action_sharedworkspacefolder_foldername__0 = New action_sharedworkspacefolder_foldername(0)
		' Registered with attribute value 0 and no parameters, since the member is read without
		' arguments.
		_actions.Add(action_sharedworkspacefolder_foldername__0)
	End Sub
	#End Region
End Class
#End Region
