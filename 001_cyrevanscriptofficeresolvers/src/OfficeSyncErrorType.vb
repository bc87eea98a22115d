' Exposes two Office enumerations, sync error types and sync conflict resolution types, to the
' script engine as a family of resolvers, each exported through MEF as an IElementResolver. Two
' type-level resolvers take an OfficeType subject and yield a valueless Result whose TypeId names
' the enumeration. Each member resolver takes that enumeration id as its subject and yields a
' fixed integer. The ids line up so that a type resolver's result type is the subject type of its
' members. Every resolver adds one parameterless action in InitializeMetadata, and each member Id
' is the parent Id, a dot and the lowercased member name.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'''''''''''''''''''''''''''''''
'''	msoSyncErrorType
'''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class MsoSyncErrorTypeResolver
	Inherits AbstractOfficeResolver

		''' <summary>
		''' Sole action of the sync-error type resolver. It handles only a bare reference and
		''' produces a marker Result carrying the enumeration's type id. Members whose subject is
		''' OfficeMsoSyncErrorTypeType.Id can then be applied to that marker.
		''' </summary>
		Public Class action_noparam
			Inherits ElementResolverAction

				''' <summary>
				''' The last two arguments are the subject and result type ids. They repeat
				''' SubjectTypeIds and ResultTypeIds below, so changing one without the other leaves
				''' the action and its resolver reporting different types.
				''' </summary>
				Public Sub New(attributes As ResolverActionAttributes)
						MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoSyncErrorTypeType.Id)
				End Sub

				''' <summary>
				''' Accepts only when the accessor reports zero parameters. A reference written with
				''' arguments, such as MsoSyncErrorType(1), gets False here and is declined by this
				''' action.
				''' </summary>
				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				''' <summary>
				''' Builds a fresh Result on each call and sets only its TypeId. The outcome is a
				''' typed placeholder for the enumeration, not a number.
				''' </summary>
				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						Dim result As Result = new Result()
						result.TypeId = OfficeMsoSyncErrorTypeType.Id
						' The accessor serves as both output slot and return value. The Result is
						' stored on it, flagged resolved, and then read back, so the caller gets
						' the same object either way.
						accessor.result = result
						' Setting resolved follows the assignment of result, so the flag is never
						' raised while the result slot still holds an earlier value.
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	''' <summary>
	''' Adds the single action with the None flag. Each member resolver below marks its action
	''' Constant instead. _actions comes from AbstractOfficeResolver.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim k0 As New action_noparam(ResolverActionAttributes.None)
		_actions.Add(k0)
	End Sub

	''' <summary>
	''' Keeps the enumeration's mixed case; Id and ImageKeys below use the same word in lower case.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
			Get
					Return "MsoSyncErrorType"
			End Get
	End Property

   ''' <summary>
   ''' Equals the fourth constructor argument of action_noparam, so resolver and action agree that
   ''' the product is the enumeration type.
   ''' </summary>
   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return OfficeMsoSyncErrorTypeType.Id
     End Get
   End Property


	''' <summary>
	''' The subject is the Office root type, which makes this the step between an Office subject and
	''' the member constants below.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeType.Id
		End Get
	End Property

	''' <summary>
	''' Shared, so it can be read without an instance. It is the prefix of every member Id in this
	''' group: this value plus ".msosyncerrornone" gives msoSyncErrorNoneResolver.Id.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					Return "office.msosyncerrortype"
			End Get
	End Property

 ''' <summary>
 ''' Instance view of the shared Id, so code holding the resolver through its base class reads the
 ''' same string.
 ''' </summary>
 Public Overrides ReadOnly Property TypeId As String
   Get
     Return MsoSyncErrorTypeResolver.Id
   End Get
 End Property

   ''' <summary>
   ''' Image key for the enumeration type itself, equal to the lowercased Name; every member
   ''' resolver uses "constant" instead.
   ''' </summary>
   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "msosyncerrortype"
     End Get
   End Property

End Class

''''''''''''''''''''''''''''''''''''''''''
'''	Category: msoSyncErrorType
'''''''''''''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorNoneResolver
	Inherits AbstractOfficeResolver

		''' <summary>
		''' Same single-action shape as the type resolver, but the subject is the sync-error
		''' enumeration and the product is an integer. It applies only where that enumeration type
		''' is the subject.
		''' </summary>
		Public Class action_noparam
			Inherits ElementResolverAction

				Public Sub New(attributes As ResolverActionAttributes)
						' OfficeMsoSyncErrorTypeType.Id as subject and IntegerType.Id as result
						' mirror SubjectTypeIds and ResultTypeIds of this class.
						MyBase.New("noparam", attributes, OfficeMsoSyncErrorTypeType.Id, IntegerType.Id)
				End Sub

				''' <summary>
				''' Only the bare name is handled; a reference such as msoSyncErrorNone(0), with one
				''' argument, makes this return False.
				''' </summary>
				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						' Yields the integer 0 through IntegerType.Result. Scope, context and
						' accessor input are never read, so every call gives the same number.
						Dim result As Result = IntegerType.Result(0)
						accessor.result = result
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	Protected Overrides Sub InitializeMetadata()
		' The Constant flag matches an Execute that returns 0 regardless of its inputs.
		Dim k0 As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(k0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
			Get
					Return "msoSyncErrorNone"
			End Get
	End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       ' Integer result type: the member evaluates to a plain number, not to the enumeration type
       ' that is its subject.
       Return IntegerType.Id
     End Get
   End Property


	Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
					' The subject is the same id that MsoSyncErrorTypeResolver produces, which
					' ties this member to that resolver.
					Return OfficeMsoSyncErrorTypeType.Id
			End Get
	End Property

   ''' <summary>
   ''' safe to concat msoSyncErrorType + . + Name; example: office.msosyncerrortype.msosyncerrornone
   ''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					Return "office.msosyncerrortype.msosyncerrornone"
			End Get
	End Property

 Public Overrides ReadOnly Property TypeId As String
   Get
     ' Reads the shared Id through the class name, so TypeId and Id cannot drift apart.
     Return msoSyncErrorNoneResolver.Id
   End Get
 End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       ' All member resolvers share the image key "constant", whichever enumeration they belong
       ' to.
       Return "constant"
     End Get
   End Property
End Class

''''''''''''''''''''''''''''''''''''''''''
'''	Category: msoSyncErrorType
'''''''''''''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorFileNotFoundResolver
	Inherits AbstractOfficeResolver

		''' <summary>
		''' Action for the file-not-found member; apart from the literal in Execute, it is identical
		''' to every other member action in this group.
		''' </summary>
		Public Class action_noparam
			Inherits ElementResolverAction

				Public Sub New(attributes As ResolverActionAttributes)
						MyBase.New("noparam", attributes, OfficeMsoSyncErrorTypeType.Id, IntegerType.Id)
				End Sub

				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						' Zero parameters is the only accepted shape, as for every action here.
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						' Yields 4. The values do not follow declaration order: None 0,
						' UnauthorizedUser 1, CouldNotConnect 2, OutOfSpace 3, FileNotFound 4.
						' Look a value up by member name, not by position in the group.
						Dim result As Result = IntegerType.Result(4)
						accessor.result = result
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	Protected Overrides Sub InitializeMetadata()
		' Constant flag, as for every member resolver in this group.
		Dim k0 As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(k0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
			Get
					' Lowercasing this name gives msosyncerrorfilenotfound, the last segment of Id
					' below.
					Return "msoSyncErrorFileNotFound"
			End Get
	End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return IntegerType.Id
     End Get
   End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
					Return OfficeMsoSyncErrorTypeType.Id
			End Get
	End Property

	''' <summary>
	''' safe to concat msoSyncErrorType + . + Name; example: office.msosyncerrortype.msosyncerrorfilenotfound
	''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					Return "office.msosyncerrortype.msosyncerrorfilenotfound"
			End Get
	End Property

 Public Overrides ReadOnly Property TypeId As String
   Get
     ' Same string as the shared Id, so both spellings of the identifier stay identical.
     Return msoSyncErrorFileNotFoundResolver.Id
   End Get
 End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "constant"
     End Get
   End Property
End Class

''''''''''''''''''''''''''''''''''''''''''
'''	Category: msoSyncErrorType
'''''''''''''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorFileTooLargeResolver
	Inherits AbstractOfficeResolver

		Public Class action_noparam
			Inherits ElementResolverAction

				Public Sub New(attributes As ResolverActionAttributes)
						' Subject and result ids again match the properties of the enclosing
						' resolver.
						MyBase.New("noparam", attributes, OfficeMsoSyncErrorTypeType.Id, IntegerType.Id)
				End Sub

				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						' Yields 5. The number exists only in this literal, so changing it touches
						' nothing else in the class.
						Dim result As Result = IntegerType.Result(5)
						accessor.result = result
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	Protected Overrides Sub InitializeMetadata()
		' Registered as Constant; the action returns 5 on every call.
		Dim k0 As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(k0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
			Get
					Return "msoSyncErrorFileTooLarge"
			End Get
	End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       ' Integer result, like every other member.
       Return IntegerType.Id
     End Get
   End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
					Return OfficeMsoSyncErrorTypeType.Id
			End Get
	End Property

	''' <summary>
	''' safe to concat msoSyncErrorType + . + Name; example: office.msosyncerrortype.msosyncerrorfiletoolarge
	''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					' Parent id office.msosyncerrortype, a dot, then msosyncerrorfiletoolarge, the
					' lowercased Name.
					Return "office.msosyncerrortype.msosyncerrorfiletoolarge"
			End Get
	End Property

 Public Overrides ReadOnly Property TypeId As String
   Get
     Return msoSyncErrorFileTooLargeResolver.Id
   End Get
 End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "constant"
     End Get
   End Property
End Class

''''''''''''''''''''''''''''''''''''''''''
'''	Category: msoSyncErrorType
'''''''''''''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorOutOfSpaceResolver
	Inherits AbstractOfficeResolver

		Public Class action_noparam
			Inherits ElementResolverAction

				Public Sub New(attributes As ResolverActionAttributes)
						MyBase.New("noparam", attributes, OfficeMsoSyncErrorTypeType.Id, IntegerType.Id)
				End Sub

				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						' Yields 3, below FileNotFound's 4 although this class is declared after
						' it.
						Dim result As Result = IntegerType.Result(3)
						accessor.result = result
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	Protected Overrides Sub InitializeMetadata()
		' One Constant action; the resolver has no other way to produce a value.
		Dim k0 As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(k0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
			Get
					Return "msoSyncErrorOutOfSpace"
			End Get
	End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return IntegerType.Id
     End Get
   End Property


	Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
					' Scoped to the sync-error enumeration type, not to the Office root.
					Return OfficeMsoSyncErrorTypeType.Id
			End Get
	End Property

	''' <summary>
	''' safe to concat msoSyncErrorType + . + Name; example: office.msosyncerrortype.msosyncerroroutofspace
	''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					' Follows the same parent-plus-lowercased-name pattern, giving
					' office.msosyncerrortype.msosyncerroroutofspace.
					Return "office.msosyncerrortype.msosyncerroroutofspace"
			End Get
	End Property

 Public Overrides ReadOnly Property TypeId As String
   Get
     Return msoSyncErrorOutOfSpaceResolver.Id
   End Get
 End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "constant"
     End Get
   End Property
End Class

''''''''''''''''''''''''''''''''''''''''''
'''	Category: msoSyncErrorType
'''''''''''''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorUnauthorizedUserResolver
	Inherits AbstractOfficeResolver

		Public Class action_noparam
			Inherits ElementResolverAction

				Public Sub New(attributes As ResolverActionAttributes)
						MyBase.New("noparam", attributes, OfficeMsoSyncErrorTypeType.Id, IntegerType.Id)
				End Sub

				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						' A bare reference passes; anything carrying parameters does not.
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						' Yields 1. The conflict-resolution member msoSyncConflictServerWins also
						' yields 1, so only the subject type and Id distinguish them, not the
						' integer.
						Dim result As Result = IntegerType.Result(1)
						accessor.result = result
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	Protected Overrides Sub InitializeMetadata()
		' Constant flag, matching a fixed return of 1.
		Dim k0 As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(k0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
			Get
					Return "msoSyncErrorUnauthorizedUser"
			End Get
	End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return IntegerType.Id
     End Get
   End Property


	Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
					Return OfficeMsoSyncErrorTypeType.Id
			End Get
	End Property

	''' <summary>
	''' safe to concat msoSyncErrorType + . + Name; example: office.msosyncerrortype.msosyncerrorunauthorizeduser
	''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					' Lowercased Name msosyncerrorunauthorizeduser appended to the parent id after
					' a dot.
					Return "office.msosyncerrortype.msosyncerrorunauthorizeduser"
			End Get
	End Property

 Public Overrides ReadOnly Property TypeId As String
   Get
     Return msoSyncErrorUnauthorizedUserResolver.Id
   End Get
 End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "constant"
     End Get
   End Property
End Class

''''''''''''''''''''''''''''''''''''''''''
'''	Category: msoSyncErrorType
'''''''''''''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorCouldNotConnectResolver
	Inherits AbstractOfficeResolver

		Public Class action_noparam
			Inherits ElementResolverAction

				Public Sub New(attributes As ResolverActionAttributes)
						' Same subject and result pairing as every sync-error member.
						MyBase.New("noparam", attributes, OfficeMsoSyncErrorTypeType.Id, IntegerType.Id)
				End Sub

				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						' Yields 2, which msoSyncConflictMerge also yields under a different
						' subject type.
						Dim result As Result = IntegerType.Result(2)
						accessor.result = result
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	Protected Overrides Sub InitializeMetadata()
		' Registered as Constant with no further actions.
		Dim k0 As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(k0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
			Get
					Return "msoSyncErrorCouldNotConnect"
			End Get
	End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return IntegerType.Id
     End Get
   End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
					Return OfficeMsoSyncErrorTypeType.Id
			End Get
	End Property

	''' <summary>
	''' safe to concat msoSyncErrorType + . + Name; example: office.msosyncerrortype.msosyncerrorcouldnotconnect
	''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					' Parent id plus ".msosyncerrorcouldnotconnect".
					Return "office.msosyncerrortype.msosyncerrorcouldnotconnect"
			End Get
	End Property

 Public Overrides ReadOnly Property TypeId As String
   Get
     Return msoSyncErrorCouldNotConnectResolver.Id
   End Get
 End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "constant"
     End Get
   End Property
End Class

''''''''''''''''''''''''''''''''''''''''''
'''	Category: msoSyncErrorType
'''''''''''''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorCouldNotOpenResolver
	Inherits AbstractOfficeResolver

		Public Class action_noparam
			Inherits ElementResolverAction

				Public Sub New(attributes As ResolverActionAttributes)
						' Constructor arguments repeat the enclosing resolver's type ids, as
						' elsewhere.
						MyBase.New("noparam", attributes, OfficeMsoSyncErrorTypeType.Id, IntegerType.Id)
				End Sub

				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						' Yields 11. Each member writes its value independently, so a new member's
						' number cannot be inferred from its neighbours here; FileInUse gives 6
						' and CouldNotUpdate 12.
						Dim result As Result = IntegerType.Result(11)
						accessor.result = result
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	Protected Overrides Sub InitializeMetadata()
		' Constant action, the only one this resolver exposes.
		Dim k0 As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(k0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
			Get
					Return "msoSyncErrorCouldNotOpen"
			End Get
	End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return IntegerType.Id
     End Get
   End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
					Return OfficeMsoSyncErrorTypeType.Id
			End Get
	End Property

	''' <summary>
	''' safe to concat msoSyncErrorType + . + Name; example: office.msosyncerrortype.msosyncerrorcouldnotopen
	''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					' office.msosyncerrortype joined by a dot to msosyncerrorcouldnotopen.
					Return "office.msosyncerrortype.msosyncerrorcouldnotopen"
			End Get
	End Property

 Public Overrides ReadOnly Property TypeId As String
   Get
     Return msoSyncErrorCouldNotOpenResolver.Id
   End Get
 End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "constant"
     End Get
   End Property
End Class

''''''''''''''''''''''''''''''''''''''''''
'''	Category: msoSyncErrorType
'''''''''''''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorFileInUseResolver
	Inherits AbstractOfficeResolver

		Public Class action_noparam
			Inherits ElementResolverAction

				Public Sub New(attributes As ResolverActionAttributes)
						MyBase.New("noparam", attributes, OfficeMsoSyncErrorTypeType.Id, IntegerType.Id)
				End Sub

				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						' Yields 6 through the same IntegerType.Result call used by every member.
						Dim result As Result = IntegerType.Result(6)
						accessor.result = result
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	Protected Overrides Sub InitializeMetadata()
		' Constant flag; the value never varies.
		Dim k0 As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(k0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
			Get
					Return "msoSyncErrorFileInUse"
			End Get
	End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return IntegerType.Id
     End Get
   End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
					Return OfficeMsoSyncErrorTypeType.Id
			End Get
	End Property

	''' <summary>
	''' safe to concat msoSyncErrorType + . + Name; example: office.msosyncerrortype.msosyncerrorfileinuse
	''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					' Lowercased Name appended to the parent id, as in the other sync-error Ids.
					Return "office.msosyncerrortype.msosyncerrorfileinuse"
			End Get
	End Property

 Public Overrides ReadOnly Property TypeId As String
   Get
     Return msoSyncErrorFileInUseResolver.Id
   End Get
 End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "constant"
     End Get
   End Property
End Class

''''''''''''''''''''''''''''''''''''''''''
'''	Category: msoSyncErrorType
'''''''''''''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorCouldNotUpdateResolver
	Inherits AbstractOfficeResolver

		Public Class action_noparam
			Inherits ElementResolverAction

				Public Sub New(attributes As ResolverActionAttributes)
						MyBase.New("noparam", attributes, OfficeMsoSyncErrorTypeType.Id, IntegerType.Id)
				End Sub

				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						' Yields 12, one above CouldNotOpen's 11.
						Dim result As Result = IntegerType.Result(12)
						accessor.result = result
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	Protected Overrides Sub InitializeMetadata()
		' Single Constant action.
		Dim k0 As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(k0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
			Get
					Return "msoSyncErrorCouldNotUpdate"
			End Get
	End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return IntegerType.Id
     End Get
   End Property


	Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
					Return OfficeMsoSyncErrorTypeType.Id
			End Get
	End Property

	''' <summary>
	''' safe to concat msoSyncErrorType + . + Name; example: office.msosyncerrortype.msosyncerrorcouldnotupdate
	''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					' Parent id, a dot, then msosyncerrorcouldnotupdate.
					Return "office.msosyncerrortype.msosyncerrorcouldnotupdate"
			End Get
	End Property

 Public Overrides ReadOnly Property TypeId As String
   Get
     Return msoSyncErrorCouldNotUpdateResolver.Id
   End Get
 End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "constant"
     End Get
   End Property
End Class

''''''''''''''''''''''''''''''''''''''''''
'''	Category: msoSyncErrorType
'''''''''''''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorCouldNotCompareResolver
	Inherits AbstractOfficeResolver

		Public Class action_noparam
			Inherits ElementResolverAction

				Public Sub New(attributes As ResolverActionAttributes)
						MyBase.New("noparam", attributes, OfficeMsoSyncErrorTypeType.Id, IntegerType.Id)
				End Sub

				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						' Yields 13.
						Dim result As Result = IntegerType.Result(13)
						accessor.result = result
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	Protected Overrides Sub InitializeMetadata()
		' Constant flag on the one registered action.
		Dim k0 As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(k0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
			Get
					Return "msoSyncErrorCouldNotCompare"
			End Get
	End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return IntegerType.Id
     End Get
   End Property


	Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
					Return OfficeMsoSyncErrorTypeType.Id
			End Get
	End Property

	''' <summary>
	''' safe to concat msoSyncErrorType + . + Name; example: office.msosyncerrortype.msosyncerrorcouldnotcompare
	''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					' office.msosyncerrortype plus ".msosyncerrorcouldnotcompare".
					Return "office.msosyncerrortype.msosyncerrorcouldnotcompare"
			End Get
	End Property

 Public Overrides ReadOnly Property TypeId As String
   Get
     Return msoSyncErrorCouldNotCompareResolver.Id
   End Get
 End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "constant"
     End Get
   End Property
End Class

''''''''''''''''''''''''''''''''''''''''''
'''	Category: msoSyncErrorType
'''''''''''''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorCouldNotResolveResolver
	Inherits AbstractOfficeResolver

		Public Class action_noparam
			Inherits ElementResolverAction

				Public Sub New(attributes As ResolverActionAttributes)
						MyBase.New("noparam", attributes, OfficeMsoSyncErrorTypeType.Id, IntegerType.Id)
				End Sub

				''' <summary>
				''' Like the others, this action refuses any reference that carries parameters.
				''' </summary>
				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						' Yields 14. The member name refers to an enumeration entry; this class
						' resolves nothing beyond returning the number.
						Dim result As Result = IntegerType.Result(14)
						accessor.result = result
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	Protected Overrides Sub InitializeMetadata()
		' Constant action only.
		Dim k0 As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(k0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
			Get
					Return "msoSyncErrorCouldNotResolve"
			End Get
	End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return IntegerType.Id
     End Get
   End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
					Return OfficeMsoSyncErrorTypeType.Id
			End Get
	End Property

	''' <summary>
	''' safe to concat msoSyncErrorType + . + Name; example: office.msosyncerrortype.msosyncerrorcouldnotresolve
	''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					' Parent id joined to msosyncerrorcouldnotresolve.
					Return "office.msosyncerrortype.msosyncerrorcouldnotresolve"
			End Get
	End Property

 Public Overrides ReadOnly Property TypeId As String
   Get
     Return msoSyncErrorCouldNotResolveResolver.Id
   End Get
 End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "constant"
     End Get
   End Property
End Class

''''''''''''''''''''''''''''''''''''''''''
'''	Category: msoSyncErrorType
'''''''''''''''''''''''''''''''''''''''''
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorNoNetworkResolver
	Inherits AbstractOfficeResolver

		Public Class action_noparam
			Inherits ElementResolverAction

				Public Sub New(attributes As ResolverActionAttributes)
						MyBase.New("noparam", attributes, OfficeMsoSyncErrorTypeType.Id, IntegerType.Id)
				End Sub

				Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
						If accessor.Has0Params Then
							Return True
						End If
						Return False
				End Function

				Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
						' Yields 15, the largest integer returned by any sync-error member here.
						Dim result As Result = IntegerType.Result(15)
						accessor.result = result
						accessor.resolved = True

						Return accessor.result
				End Function
		End Class

	Protected Overrides Sub InitializeMetadata()
		' Constant flag, as for its siblings.
		Dim k0 As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(k0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
			Get
					Return "msoSyncErrorNoNetwork"
			End Get
	End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return IntegerType.Id
     End Get
   End Property


	Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
					Return OfficeMsoSyncErrorTypeType.Id
			End Get
	End Property

	''' <summary>
	''' safe to concat msoSyncErrorType + . + Name; example: office.msosyncerrortype.msosyncerrornonetwork
	''' </summary>
	Public Shared ReadOnly Property Id() As String
			Get
					' Completes the sync-error group with
					' office.msosyncerrortype.msosyncerrornonetwork.
					Return "office.msosyncerrortype.msosyncerrornonetwork"
			End Get
	End Property

 Public Overrides ReadOnly Property TypeId As String
   Get
     Return msoSyncErrorNoNetworkResolver.Id
   End Get
 End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "constant"
     End Get
   End Property
End Class

''' <summary>
''' First member of the conflict-resolution enumeration. Its subject is the type id produced by
''' MsoSyncConflictResolutionTypeResolver, which is declared after it in this source.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncConflictServerWinsResolver
  Inherits AbstractOfficeResolver

    Public Class action_noparam
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
        ' The subject is the conflict-resolution enumeration, not the sync-error one, so this
        ' member never pairs with MsoSyncErrorType.
        MyBase.New("noparam", attributes, OfficeMsoSyncConflictResolutionTypeType.Id, IntegerType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        ' Zero-parameter references only.
        If accessor.Has0Params Then
          Return True
				End If
				Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      	' Yields 1, the same integer as msoSyncErrorUnauthorizedUser; the subject type id
      	' separates the two.
      	Dim result AS Result = IntegerType.Result(1)

      	accessor.result = result
				accessor.resolved = True

				Return accessor.result
      End Function
    End Class

  Protected Overrides Sub InitializeMetadata()
    ' Registered as Constant, like every member resolver in both groups.
    Dim k0 As New action_noparam( ResolverActionAttributes.Constant )
    _actions.Add(k0)
  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "msoSyncConflictServerWins"
    End Get
  End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return IntegerType.Id
     End Get
   End Property


  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      ' Matches the result type of MsoSyncConflictResolutionTypeResolver, linking the two
      ' resolvers.
      Return OfficeMsoSyncConflictResolutionTypeType.Id
    End Get
  End Property

  ''' <summary>
    ''' safe to concat msoSyncConflictResolutionType + . + Name
    ''' </summary>
  Public Shared ReadOnly Property Id() As String
    Get
      ' The prefix office.msosyncconflictresolutiontype is the Id of the conflict-resolution type
      ' resolver, followed by a dot and the lowercased Name.
      Return "office.msosyncconflictresolutiontype.msosyncconflictserverwins"
    End Get
  End Property

   Public Overrides ReadOnly Property TypeId As String
     Get
       Return msoSyncConflictServerWinsResolver.Id
     End Get
   End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       Return "constant"
     End Get
   End Property
End Class


''' <summary>
''' Type-level resolver for the conflict-resolution enumeration. It mirrors
''' MsoSyncErrorTypeResolver: an Office subject, and a typed placeholder as product.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoSyncConflictResolutionTypeResolver
  Inherits AbstractOfficeResolver

	Public Class action_noparam
		Inherits ElementResolverAction

			Public Sub New(attributes As ResolverActionAttributes)
         ' Office root as subject and the enumeration id as result, the reverse pairing of its
         ' member actions.
         MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoSyncConflictResolutionTypeType.Id)
			End Sub

			Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
					' A bare reference is the only accepted form.
					If accessor.Has0Params Then
						Return True
					End If
					Return False
			End Function

			Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

                ' A new Result per call whose TypeId names the conflict-resolution enumeration and
                ' which carries no value. msoSyncConflictServerWins and msoSyncConflictMerge take
                ' that id as their subject.
                Dim result As Result = new Result()
                result.TypeId = OfficeMsoSyncConflictResolutionTypeType.Id
                accessor.result = result
				accessor.resolved = True

				Return accessor.result
			End Function
	End Class

  Protected Overrides Sub InitializeMetadata()
		' Flagged None, not Constant, as for the other type-level resolver.
		Dim k0 As New action_noparam( ResolverActionAttributes.None )
		_actions.Add(k0)
  End Sub

     Public Overrides ReadOnly Property Name() As String
       Get
         Return "MsoSyncConflictResolutionType"
       End Get
     End Property

     Public Overrides ReadOnly Property ResultTypeIds As String
       Get
         ' Equal to the fourth constructor argument of the nested action.
         Return OfficeMsoSyncConflictResolutionTypeType.Id
       End Get
     End Property

     Public Overrides ReadOnly Property SubjectTypeIds As String
       Get
         Return OfficeType.Id
       End Get
     End Property

     Public Shared ReadOnly Property Id As String
       Get
         ' Prefix of both conflict-resolution member Ids.
         Return "office.msosyncconflictresolutiontype"
       End Get
     End Property

     Public Overrides ReadOnly Property TypeId As String
       Get
         Return MsoSyncConflictResolutionTypeResolver.Id
       End Get
     End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       ' The lowercased Name serves as the image key, as for the sync-error type resolver.
       Return "msosyncconflictresolutiontype"
     End Get
   End Property
 End Class


<Export(GetType(IElementResolver))> _
Public Class msoSyncConflictMergeResolver
  Inherits AbstractOfficeResolver

    Public Class action_noparam
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
        ' Same subject and result ids as msoSyncConflictServerWins.
        MyBase.New("noparam", attributes, OfficeMsoSyncConflictResolutionTypeType.Id, IntegerType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
          Return True
				End If
				Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      	' Yields 2, the same integer as msoSyncErrorCouldNotConnect but under the
      	' conflict-resolution subject.
      	Dim result AS Result = IntegerType.Result(2)

      	accessor.result = result
				accessor.resolved = True

				Return accessor.result
      End Function
    End Class

  Protected Overrides Sub InitializeMetadata()
    ' Constant flag with one action.
    Dim k0 As New action_noparam( ResolverActionAttributes.Constant )
    _actions.Add(k0)
  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "msoSyncConflictMerge"
    End Get
  End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
     Get
       Return IntegerType.Id
     End Get
   End Property


  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      ' Subject is the conflict-resolution enumeration type.
      Return OfficeMsoSyncConflictResolutionTypeType.Id
    End Get
  End Property

  ''' <summary>
    ''' safe to concat msoSyncConflictResolutionType + . + Name
    ''' </summary>
  Public Shared ReadOnly Property Id() As String
    Get
      ' Parent id office.msosyncconflictresolutiontype, a dot, and msosyncconflictmerge.
      Return "office.msosyncconflictresolutiontype.msosyncconflictmerge"
    End Get
  End Property

   Public Overrides ReadOnly Property TypeId As String
     Get
       Return msoSyncConflictMergeResolver.Id
     End Get
   End Property

   Public Overrides ReadOnly Property ImageKeys As String
     Get
       ' Shares the "constant" image key with every member resolver.
       Return "constant"
     End Get
   End Property
End Class
