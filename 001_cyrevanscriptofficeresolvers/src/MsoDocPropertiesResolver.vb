' Defines the resolvers behind MsoDocProperties in the script layer. The first answers
' MsoDocProperties on an Office subject with a Result whose only content is the
' OfficeMsoDocPropertiesType id. Three more answer msoPropertyTypeBoolean, msoPropertyTypeDate and
' msoPropertyTypeFloat on that type with the integers 2, 3 and 5. Every class is exported as an
' IElementResolver, adds one action to `_actions` in InitializeMetadata, and describes itself
' through read-only id and name properties. The type id returned by the first resolver is the
' subject id of the other three, and their Ids extend its Id with a dot and the lowercased member
' name.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))>
Public Class MsoDocPropertiesResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	' NotStatic is used for this type resolver and IsStatic for the three constants below; the
	' action hands the flag straight to its base class.
	Dim action_noparam = New action_noparam(ResolverActionAttributes.NotStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		' Name keeps mixed case while Id below is all lower case; they are separate strings, so
		' renaming the member means editing both.
		Return "MsoDocProperties"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		' Returned as the result type id; the three msoPropertyType resolvers use this same id as
		' their SubjectTypeIds.
		Return OfficeMsoDocPropertiesType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		Return "office.msodocproperties"
	End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
	Get
		Return Id
	End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
	Get
		Return "msodocproperties"
	End Get
End Property
Public Class action_noparam
Inherits ElementResolverAction

' --- The constructor of the action associated with member MsoDocProperties in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	' Arguments are the action name, the flag, the subject type id and the result type id, here
	' OfficeType.Id and OfficeMsoDocPropertiesType.Id as in the properties above.
	MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoDocPropertiesType.Id)
End Sub

Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, 
	context As ElementContext, accessor As ElementAccessor) As Boolean
	' Accepts a bare access only; when Has0Params is false the action declines.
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
	' A new Result holding just the type id with no value set, so the result names the
	' MsoDocProperties type.
	typeof_result = New Result()
	typeof_result.TypeId = OfficeMsoDocPropertiesType.Id

	accessor.result = typeof_result
	' Marks the accessor resolved after the result is set, then returns that same stored object.
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoPropertyTypeBooleanResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	' IsStatic, as for each constant resolver in this file.
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "msoPropertyTypeBoolean"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		' The subject is the MsoDocProperties type id, which is the ResultTypeIds of
		' MsoDocPropertiesResolver.
		Return OfficeMsoDocPropertiesType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		' An example of the Id pattern: office.msodocproperties, a dot, then
		' msopropertytypeboolean.
		Return "office.msodocproperties.msopropertytypeboolean"
	End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
	Get
		Return Id
	End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
	Get
		' constant is the image key shared by the three value resolvers in this file.
		Return "constant"
	End Get
End Property
Public Class action_noparam
Inherits ElementResolverAction

' --- The constructor of the action associated with member msoPropertyTypeBoolean in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	' The subject and result ids here mirror SubjectTypeIds and ResultTypeIds above and must
	' change with them.
	MyBase.New("noparam", attributes, OfficeMsoDocPropertiesType.Id, IntegerType.Id)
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
	' Yields 2 on every no-argument access; resolver, scope and context are not read.
	value_result = IntegerType.Result(2)
	accessor.result = value_result
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoPropertyTypeDateResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "msoPropertyTypeDate"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoDocPropertiesType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		Return "office.msodocproperties.msopropertytypedate"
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

' --- The constructor of the action associated with member msoPropertyTypeDate in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	MyBase.New("noparam", attributes, OfficeMsoDocPropertiesType.Id, IntegerType.Id)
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
	' Date yields 3, one above Boolean's 2.
	value_result = IntegerType.Result(3)
	accessor.result = value_result
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoPropertyTypeFloatResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "msoPropertyTypeFloat"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoDocPropertiesType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		Return "office.msodocproperties.msopropertytypefloat"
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

' --- The constructor of the action associated with member msoPropertyTypeFloat in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	MyBase.New("noparam", attributes, OfficeMsoDocPropertiesType.Id, IntegerType.Id)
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
	' Float yields 5, so the values here are not assigned in steps of one; take each value from
	' its own resolver, not from its neighbour.
	value_result = IntegerType.Result(5)
	accessor.result = value_result
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class
