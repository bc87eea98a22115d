' Provides the script resolvers for MsoDocInspectorStatus. Three constant resolvers yield fixed
' integers when msoDocInspectorStatusDocOk, msoDocInspectorStatusIssueFound or
' msoDocInspectorStatusError is accessed on the OfficeMsoDocInspectorStatusType subject. A fourth
' resolver answers MsoDocInspectorStatus on an Office subject with a result that carries only that
' type id. The constants are declared before the type resolver and refer to it only through shared
' ids: its ResultTypeIds equals their SubjectTypeIds, and their Ids start with its Id. Every class
' is exported as an IElementResolver and registers one no-parameter action in InitializeMetadata.
' That action stores its result on the accessor and marks it resolved.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' The Export attribute places this class in MEF composition under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoDocInspectorStatusDocOkResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	' Adds the only action, passing IsStatic as the three constant resolvers in this file do; the
	' MsoDocInspectorStatus resolver passes NotStatic instead.
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "msoDocInspectorStatusDocOk"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		' Ties this constant to the MsoDocInspectorStatus type; the same id is the ResultTypeIds
		' of the MsoDocInspectorStatus resolver at the end of the file.
		Return OfficeMsoDocInspectorStatusType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		' The parent Id office.msodocinspectorstatus, a dot and the lowercased Name; the other two
		' constant Ids here follow the same pattern.
		Return "office.msodocinspectorstatus.msodocinspectorstatusdocok"
	End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
	Get
		Return Id
	End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
	Get
		Return "constant"
	End Get
End Property
Public Class action_noparam
Inherits ElementResolverAction

' --- The constructor of the action associated with member msoDocInspectorStatusDocOk in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	' Subject and result ids repeat SubjectTypeIds and ResultTypeIds of the enclosing resolver; if
	' either changes, change both places.
	MyBase.New("noparam", attributes, OfficeMsoDocInspectorStatusType.Id, IntegerType.Id)
End Sub

Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, 
	context As ElementContext, accessor As ElementAccessor) As Boolean
	' Zero parameters is the only shape accepted; an access to msoDocInspectorStatusDocOk with any
	' argument is declined.
	If accessor.Has0Params Then
		Return True
	End If
	' -- Return false if this resolver can NOT handle the current access --
	Return False
End Function

' --- action: value

Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, 
	context As ElementContext, accessor As ElementAccessor) As Object
	Dim value_result As Result
	' Returns the fixed integer 0 wrapped by IntegerType.Result; nothing from scope or context is
	' read, so the value never varies.
	value_result = IntegerType.Result(0)
	accessor.result = value_result
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoDocInspectorStatusErrorResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "msoDocInspectorStatusError"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoDocInspectorStatusType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		' Follows the parent-prefix pattern, giving
		' office.msodocinspectorstatus.msodocinspectorstatuserror.
		Return "office.msodocinspectorstatus.msodocinspectorstatuserror"
	End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
	Get
		Return Id
	End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
	Get
		Return "constant"
	End Get
End Property
Public Class action_noparam
Inherits ElementResolverAction

' --- The constructor of the action associated with member msoDocInspectorStatusError in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	MyBase.New("noparam", attributes, OfficeMsoDocInspectorStatusType.Id, IntegerType.Id)
End Sub

Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, 
	context As ElementContext, accessor As ElementAccessor) As Boolean
	If accessor.Has0Params Then
		Return True
	End If
	' -- Return false if this resolver can NOT handle the current access --
	Return False
End Function

' --- action: value

Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, 
	context As ElementContext, accessor As ElementAccessor) As Object
	Dim value_result As Result
	' Error yields 2, IssueFound 1 and DocOk 0, so the numbers do not follow declaration order and
	' must be checked per resolver when editing.
	value_result = IntegerType.Result(2)
	accessor.result = value_result
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoDocInspectorStatusIssueFoundResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "msoDocInspectorStatusIssueFound"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoDocInspectorStatusType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		Return "office.msodocinspectorstatus.msodocinspectorstatusissuefound"
	End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
	Get
		Return Id
	End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
	Get
		Return "constant"
	End Get
End Property
Public Class action_noparam
Inherits ElementResolverAction

' --- The constructor of the action associated with member msoDocInspectorStatusIssueFound in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	MyBase.New("noparam", attributes, OfficeMsoDocInspectorStatusType.Id, IntegerType.Id)
End Sub

Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, 
	context As ElementContext, accessor As ElementAccessor) As Boolean
	If accessor.Has0Params Then
		Return True
	End If
	' -- Return false if this resolver can NOT handle the current access --
	Return False
End Function

' --- action: value

Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, 
	context As ElementContext, accessor As ElementAccessor) As Object
	Dim value_result As Result
	' Yields 1, between DocOk's 0 and Error's 2.
	value_result = IntegerType.Result(1)
	accessor.result = value_result
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class

<Export(GetType(IElementResolver))>
Public Class MsoDocInspectorStatusResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	' NotStatic distinguishes this type resolver from the three constant resolvers above, which
	' pass IsStatic.
	Dim action_noparam = New action_noparam(ResolverActionAttributes.NotStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "MsoDocInspectorStatus"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		' Equals the SubjectTypeIds of the three constant resolvers above, so changing it means
		' changing theirs as well.
		Return OfficeMsoDocInspectorStatusType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		Return "office.msodocinspectorstatus"
	End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
	Get
		Return Id
	End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
	Get
		' Uses its own image key rather than the constant key shared by the value resolvers.
		Return "msodocinspectorstatus"
	End Get
End Property
Public Class action_noparam
Inherits ElementResolverAction

' --- The constructor of the action associated with member MsoDocInspectorStatus in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoDocInspectorStatusType.Id)
End Sub

Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, 
	context As ElementContext, accessor As ElementAccessor) As Boolean
	If accessor.Has0Params Then
		Return True
	End If
	' -- Return false if this resolver can NOT handle the current access --
	Return False
End Function

' --- action: typeof

Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, 
	context As ElementContext, accessor As ElementAccessor) As Object
	Dim typeof_result As Result
	' The Result gets a TypeId but no value, so the access yields the MsoDocInspectorStatus type
	' as its result.
	typeof_result = New Result()
	typeof_result.TypeId = OfficeMsoDocInspectorStatusType.Id

	accessor.result = typeof_result
	' Sets resolved after storing the result and returns that same object, as each action in this
	' file does.
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class
