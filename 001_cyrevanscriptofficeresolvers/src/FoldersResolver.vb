' Moves from a shared workspace object to its Folders collection. The single action matches
' previous results typed OfficeSharedWorkspaceType, reads Folders from the wrapped object, and
' returns it as a typed collection result. Execute does not check isSettingValue, so every call
' reads.
#Region "Imports directives"
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
#End Region

#Region "Resolver Folders"
''' <summary>
''' Resolver Folders
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class FoldersResolver
	Inherits AbstractOfficeResolver

	#Region "Actions of Resolver Folders"
	Public Class action_sharedworkspace_folders
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, OfficeSharedWorkspaceFoldersType.Id)
		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' The check compares the previous result's type id directly, and a missing prev would
			' fail here.
			If accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' get $this value
			Dim m_this = accessor.prev.result.Obj
			' get value
			Dim value = m_this.Folders
			' The collection is wrapped as OfficeSharedWorkspaceFoldersType, so a following step
			' whose CanHandle compares type ids against that id can continue the chain, in the
			' same way this action matches OfficeSharedWorkspaceType.
			accessor.result = OfficeSharedWorkspaceFoldersType.Result(value)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	#End Region
	

	#Region "Resolver Folders Initialization"
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Folders"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeSharedWorkspaceType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return OfficeSharedWorkspaceFoldersType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.folders"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "folders"
		End Get
	End Property

	Protected Overrides Sub InitializeMetadata()
		' add action action_sharedworkspace_folders
		Dim action_sharedworkspace_folders__0 = New action_sharedworkspace_folders(0)
		' Registered with attribute value 0 and no parameters.
		_actions.Add(action_sharedworkspace_folders__0)
	End Sub
	#End Region
End Class
#End Region
