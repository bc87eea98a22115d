' Exposes a script member named "Fix" for two Office subject types, each served by its own nested
' action class. The class is exported through MEF as an IElementResolver. It reports both subject
' type ids and an empty result type, and InitializeMetadata registers one action per subject along
' with its ordered parameter list. At run time, the action whose CanHandle matches the previous
' result's type id parses the accessor's positional parameters, calls Fix on the wrapped object,
' and marks the accessor resolved with an empty result.
#Region "Imports directives"
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
#End Region

#Region "Resolver Fix"
''' <summary>
''' Resolver Fix
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class FixResolver
	Inherits AbstractOfficeResolver

	#Region "Actions of Resolver Fix"
	''' <summary>
	''' Handles Fix when the preceding step yielded an OfficeDocumentInspectorType value, forwarding
	''' two arguments, Status and Results.
	''' </summary>
	Public Class action_documentinspector_fix
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("documentinspector", attributes, OfficeDocumentInspectorType.Id, EmptyType.Id)
		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Dispatch is by exact type id of the previous result, and accessor.prev must be set,
			' because a Nothing prev fails here before any comparison happens.
			If accessor.prev.result.TypeId = OfficeDocumentInspectorType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' get $this value
			Dim m_this = accessor.prev.result.Obj
			' get parameters
			Dim Status = ScriptUtils.ParseAccessorParam(accessor.param1)
			' param1 and param2 are read by position, so they must stay aligned with the
			' Status-then-Results order registered in InitializeMetadata.
			Dim Results = ScriptUtils.ParseAccessorParam(accessor.param2)
			m_this.Fix(Status,Results)
			' Fix produces no value, so the step ends with an empty result, matching the EmptyType
			' id passed to the base constructor.
			accessor.result = EmptyType.Result()
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	''' <summary>
	''' Same shape as the previous action, but for OfficeIDocumentInspectorType subjects, forwarding
	''' four positional arguments: Doc, Hwnd, Status and Result.
	''' </summary>
	Public Class action_idocumentinspector_fix
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("idocumentinspector", attributes, OfficeIDocumentInspectorType.Id, EmptyType.Id)
		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = OfficeIDocumentInspectorType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' get $this value
			Dim m_this = accessor.prev.result.Obj
			' get parameters
			Dim Doc = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim Hwnd = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim Status = ScriptUtils.ParseAccessorParam(accessor.param3)
			Dim Result = ScriptUtils.ParseAccessorParam(accessor.param4)
			m_this.Fix(Doc,Hwnd,Status,Result)
			accessor.result = EmptyType.Result()
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	#End Region
	

	#Region "Resolver Fix Initialization"
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Fix"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Both subject ids are joined with a comma, giving "<DocumentInspector
			' id>,<IDocumentInspector id>", in the same order as the actions registered below.
			Return OfficeDocumentInspectorType.Id & "," & OfficeIDocumentInspectorType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return EmptyType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.fix"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "fix"
		End Get
	End Property

	Protected Overrides Sub InitializeMetadata()
		' add action action_documentinspector_fix
		Dim action_documentinspector_fix__0 = New action_documentinspector_fix(0)
		' Each Add call appends a parameter in the order Execute reads param1, param2 and so on,
		' so reordering these calls without changing Execute would feed values into the wrong
		' arguments.
		Dim action_documentinspector_fix__Status__0 = New ElementResolverParameter("Status", OfficeMsoDocInspectorStatusType.Id, False)
		action_documentinspector_fix__0.Add(action_documentinspector_fix__Status__0)
		Dim action_documentinspector_fix__Results__1 = New ElementResolverParameter("Results", StringType.Id, False)
		action_documentinspector_fix__0.Add(action_documentinspector_fix__Results__1)
		_actions.Add(action_documentinspector_fix__0)
		' add action action_idocumentinspector_fix
		Dim action_idocumentinspector_fix__1 = New action_idocumentinspector_fix(0)
		Dim action_idocumentinspector_fix__Doc__2 = New ElementResolverParameter("Doc", ObjectType.Id, False)
		action_idocumentinspector_fix__1.Add(action_idocumentinspector_fix__Doc__2)
		Dim action_idocumentinspector_fix__Hwnd__3 = New ElementResolverParameter("Hwnd", IntegerType.Id, False)
		action_idocumentinspector_fix__1.Add(action_idocumentinspector_fix__Hwnd__3)
		Dim action_idocumentinspector_fix__Status__4 = New ElementResolverParameter("Status", OfficeMsoDocInspectorStatusType.Id, False)
		action_idocumentinspector_fix__1.Add(action_idocumentinspector_fix__Status__4)
		Dim action_idocumentinspector_fix__Result__5 = New ElementResolverParameter("Result", StringType.Id, False)
		action_idocumentinspector_fix__1.Add(action_idocumentinspector_fix__Result__5)
		_actions.Add(action_idocumentinspector_fix__1)
	End Sub
	#End Region
End Class
#End Region
