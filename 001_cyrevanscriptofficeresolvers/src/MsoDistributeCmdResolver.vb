' Registers three script element resolvers for MsoDistributeCmd. The first answers an access to
' MsoDistributeCmd on an Office subject with a result that carries only a type id. The other two
' answer msoDistributeHorizontally and msoDistributeVertically on that type with the integers 0
' and 1. Each class is exported as an IElementResolver, fills `_actions` with one action in
' InitializeMetadata, and describes itself through Name, Id, TypeId, SubjectTypeIds, ResultTypeIds
' and ImageKeys. The ids link the classes: the first resolver's result type id is the subject type
' id of the other two, and their Ids extend its Id with a dot and their lowercased name.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' Exported under the IElementResolver contract so a MEF composition container can find this
''' resolver without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoDistributeCmdResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	' The flag passed here is NotStatic, unlike the IsStatic used by the two constant resolvers in
	' this file; the action forwards the flag it receives to its base class.
	Dim action_noparam = New action_noparam(ResolverActionAttributes.NotStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "MsoDistributeCmd"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		' This id equals the SubjectTypeIds of msoDistributeHorizontally and
		' msoDistributeVertically, which is what ties those constants to this type, so both sides
		' must change together.
		Return OfficeMsoDistributeCmdType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		' Child Ids append a dot and the lowercased member name to this string, giving for example
		' office.msodistributecmd.msodistributehorizontally.
		Return "office.msodistributecmd"
	End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
	Get
		Return Id
	End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
	Get
		Return "msodistributecmd"
	End Get
End Property
Public Class action_noparam
Inherits ElementResolverAction

' --- The constructor of the action associated with member MsoDistributeCmd in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	' The subject and result ids given to the base action repeat SubjectTypeIds and ResultTypeIds
	' of the enclosing resolver and must be kept in step with them.
	MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoDistributeCmdType.Id)
End Sub

Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, 
	context As ElementContext, accessor As ElementAccessor) As Boolean
	' Only a bare access with zero parameters is accepted; any argument list makes this action
	' decline.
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
	' A fresh Result gets only a type id and no value, so the access yields a description of the
	' MsoDistributeCmd type rather than a number.
	typeof_result = New Result()
	typeof_result.TypeId = OfficeMsoDistributeCmdType.Id

	accessor.result = typeof_result
	' The result is stored on the accessor and flagged resolved, and that same object is returned,
	' so the return value and the accessor hold one result.
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoDistributeHorizontallyResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	' IsStatic marks this constant's action, in contrast with the NotStatic flag of the
	' MsoDistributeCmd resolver above.
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "msoDistributeHorizontally"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		' The subject is the MsoDistributeCmd type, matching the ResultTypeIds of the resolver
		' above.
		Return OfficeMsoDistributeCmdType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		Return "office.msodistributecmd.msodistributehorizontally"
	End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
	Get
		Return Id
	End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
	Get
		' The image key constant is shared by both value resolvers here, while the type resolver
		' uses its own key.
		Return "constant"
	End Get
End Property
Public Class action_noparam
Inherits ElementResolverAction

' --- The constructor of the action associated with member msoDistributeHorizontally in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	MyBase.New("noparam", attributes, OfficeMsoDistributeCmdType.Id, IntegerType.Id)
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
	' IntegerType.Result wraps the fixed integer 0; resolver, scope and context are not read, so
	' every no-argument access yields 0.
	value_result = IntegerType.Result(0)
	accessor.result = value_result
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoDistributeVerticallyResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "msoDistributeVertically"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoDistributeCmdType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		Return "office.msodistributecmd.msodistributevertically"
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

' --- The constructor of the action associated with member msoDistributeVertically in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	MyBase.New("noparam", attributes, OfficeMsoDistributeCmdType.Id, IntegerType.Id)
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
	' Same shape as msoDistributeHorizontally but wraps 1, so the two constants differ only in
	' Name, Id and this number.
	value_result = IntegerType.Result(1)
	accessor.result = value_result
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class
