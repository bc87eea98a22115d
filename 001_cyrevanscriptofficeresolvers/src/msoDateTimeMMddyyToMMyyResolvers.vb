' Supplies five constant resolvers for members of OfficeMsoDateTimeFormatType:
' msoDateTimeMMddyyhmmAMPM, msoDateTimeMMddyyHmm, msoDateTimeMMMMdyyyy, msoDateTimeMMMMyy and
' msoDateTimeMMyy. In that order they yield the integers 9, 8, 4, 6 and 7. Each class is exported
' as an IElementResolver, registers a single IsStatic action in InitializeMetadata, and reports
' its name, Id, image key and type ids through read-only properties. All five share one subject
' type id and the office.msodatetimeformat Id prefix. Every action accepts only an access without
' parameters and ignores scope and context. It stores its integer on the accessor, marks it
' resolved and returns it.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' Exported under the IElementResolver contract for MEF discovery, like the other four classes
''' here.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoDateTimeMMddyyhmmAMPMResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	' The only action of this resolver; IsStatic is the flag passed by every resolver in this
	' file.
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		' This name and msoDateTimeMMddyyHmm below differ only by the case of one h and the AMPM
		' suffix, so copy names exactly when editing.
		Return "msoDateTimeMMddyyhmmAMPM"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		' All five resolvers use this subject id together with IntegerType.Id as their result id.
		Return OfficeMsoDateTimeFormatType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		' Lower-casing the whole name erases the h/H distinction, so this Id and the
		' msoDateTimeMMddyyHmm Id differ only by the ampm suffix.
		Return "office.msodatetimeformat.msodatetimemmddyyhmmampm"
	End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
	Get
		Return Id
	End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
	Get
		' Image key shared by all five value resolvers.
		Return "constant"
	End Get
End Property
Public Class action_noparam
Inherits ElementResolverAction

' --- The constructor of the action associated with member msoDateTimeMMddyyhmmAMPM in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	' Base arguments are the action name noparam, the flag from InitializeMetadata, then subject
	' and result ids matching SubjectTypeIds and ResultTypeIds.
	MyBase.New("noparam", attributes, OfficeMsoDateTimeFormatType.Id, IntegerType.Id)
End Sub

Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, 
	context As ElementContext, accessor As ElementAccessor) As Boolean
	' Declines any access that carries parameters.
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
	' Yields 9 on every matching access; the resolver, scope and context arguments do not affect
	' the value.
	value_result = IntegerType.Result(9)
	accessor.result = value_result
	' Sets the accessor's resolved flag after its result and then returns that same object, as
	' each action in this file does.
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoDateTimeMMddyyHmmResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	' The same single IsStatic action as the resolver above.
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "msoDateTimeMMddyyHmm"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoDateTimeFormatType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		' Lower-cased Id; only the lack of the ampm suffix separates it from the previous
		' resolver's Id.
		Return "office.msodatetimeformat.msodatetimemmddyyhmm"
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

' --- The constructor of the action associated with member msoDateTimeMMddyyHmm in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	MyBase.New("noparam", attributes, OfficeMsoDateTimeFormatType.Id, IntegerType.Id)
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
	' Yields 8, one below msoDateTimeMMddyyhmmAMPM's 9, although it is declared after it.
	value_result = IntegerType.Result(8)
	accessor.result = value_result
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoDateTimeMMMMdyyyyResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		' Differs from msoDateTimeMMMMyy below only in the part after MMMM, dyyyy against yy.
		Return "msoDateTimeMMMMdyyyy"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoDateTimeFormatType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		Return "office.msodatetimeformat.msodatetimemmmmdyyyy"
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

' --- The constructor of the action associated with member msoDateTimeMMMMdyyyy in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	MyBase.New("noparam", attributes, OfficeMsoDateTimeFormatType.Id, IntegerType.Id)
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
	' Yields 4, the lowest value in this file.
	value_result = IntegerType.Result(4)
	accessor.result = value_result
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoDateTimeMMMMyyResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "msoDateTimeMMMMyy"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoDateTimeFormatType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		' After lower-casing, this Id and msodatetimemmyy differ only in the count of m letters,
		' four against two.
		Return "office.msodatetimeformat.msodatetimemmmmyy"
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

' --- The constructor of the action associated with member msoDateTimeMMMMyy in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	MyBase.New("noparam", attributes, OfficeMsoDateTimeFormatType.Id, IntegerType.Id)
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
	' Yields 6; the values run 9, 8, 4, 6, 7 in declaration order, so a value cannot be inferred
	' from a resolver's position.
	value_result = IntegerType.Result(6)
	accessor.result = value_result
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoDateTimeMMyyResolver
   Inherits AbstractOfficeResolver


Protected Overrides Sub InitializeMetadata()
	Dim action_noparam = New action_noparam(ResolverActionAttributes.IsStatic)
	_actions.Add(action_noparam)
End Sub

Public Overrides ReadOnly Property Name() as String
	Get
		Return "msoDateTimeMMyy"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoDateTimeFormatType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() as String
	Get
		Return "office.msodatetimeformat.msodatetimemmyy"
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

' --- The constructor of the action associated with member msoDateTimeMMyy in the resolver. ---
Public Sub New(attributes As ResolverActionAttributes)
	MyBase.New("noparam", attributes, OfficeMsoDateTimeFormatType.Id, IntegerType.Id)
End Sub

Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, 
	context As ElementContext, accessor As ElementAccessor) As Boolean
	' As in each resolver here, an access with arguments is not handled.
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
	' Yields 7, the last of the five values in this file.
	value_result = IntegerType.Result(7)
	accessor.result = value_result
	accessor.resolved = True
	Return accessor.result
End Function

End Class

End Class
