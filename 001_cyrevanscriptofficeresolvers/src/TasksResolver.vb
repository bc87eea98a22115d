Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' Single-action resolver that maps a shared workspace to its Tasks object.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TasksResolver
Inherits AbstractOfficeResolver
	Protected Overrides Sub InitializeMetadata()
	  ' The resolver's action list holds this one action, built with attributes cast from 0; the
	  ' resolver reads Tasks through it.
	  Dim action_sharedworkspace_tasks As New action_sharedworkspace_tasks(CType(0, ResolverActionAttributes))
	  _actions.Add(action_sharedworkspace_tasks)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Tasks"
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return _
			OfficeSharedWorkspaceType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return _
			OfficeSharedWorkspaceTasksType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.tasks"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			' The instance TypeId returns the shared Id, so code holding the type and code holding
			' an instance both see "office.tasks".
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "tasks"
		End Get
	End Property
  Public Class action_sharedworkspace_tasks
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  ' The action name "sharedworkspace" is paired with the same subject and result type ids the
	  ' outer resolver reports.
	  MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, OfficeSharedWorkspaceTasksType.Id)
	End Sub
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  ' Only the previous step's result type decides; accessor.prev must exist, and any earlier
	  ' step that produced a shared workspace qualifies.
	  If accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id Then
		Return True
	  End If
	  Return False
	End Function

	''' <summary>
	''' Read-only. isSettingValue is not checked, so every call reads Tasks.
	''' </summary>
	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  ' Execute reads the previous step's object directly, relying on CanHandle having matched its
	  ' type.
	  Dim o As Object = accessor.prev.result.obj
	  ' Late-bound. A subject without Tasks fails at run time.
	  Dim v As Object = o.Tasks
	  ' The object is passed to OfficeSharedWorkspaceTasksType.Result untouched.
	  accessor.result = OfficeSharedWorkspaceTasksType.Result(v)
	  ' The wrapped value is both stored on the accessor and returned.
	  accessor.resolved = True
	  Return accessor.result
	End Function
  End Class
End Class
