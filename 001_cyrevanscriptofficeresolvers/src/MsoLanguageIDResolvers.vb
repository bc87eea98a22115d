' Exposes named integer constants to the script engine, with one resolver class per name. Each
' class is exported through MEF as an IElementResolver, so a composition container can find it
' without explicit registration. Every resolver declares OfficeMsoLanguageIDType as its subject
' type and IntegerType as its result type, and adds one nested action_noparam in
' InitializeMetadata. That action accepts an access only when it has no parameters, writes a fixed
' IntegerType result onto the accessor and marks it resolved. The sixteen classes differ only in
' Name, Id and the number passed to IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


' -------------------------------------------------------------
' msoLanguageIDSwedishFinland
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDSwedishFinlandResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Adds this resolver's only action to the inherited _actions list, created with
	''' CanAssignValue. The action's constructor repeats the subject and result type ids declared
	''' below, so changing one pair without the other leaves the action and the resolver out of
	''' step.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			' Script-facing name. Lower-cased, it is the tail of Id: "msoLanguageIDSwedishFinland"
			' becomes "msolanguageidswedishfinland" after the "office.msolanguageid." prefix.
			Return "msoLanguageIDSwedishFinland"
		End Get
	End Property
	
	''' <summary>
	''' Result type id. It matches the last argument of the action's MyBase.New call and the
	''' IntegerType.Result wrapper that Execute builds.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	''' <summary>
	''' Subject type id. It is mirrored in the third argument the nested action passes to its base
	''' constructor.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	''' <summary>
	''' Shared, so code can reach the id through the class without an instance. TypeId returns the
	''' same string for instance access.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msolanguageid.msolanguageidswedishfinland"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			' Every resolver in this file reports the same "constant" image key.
			Return "constant"
		End Get
	End Property

	
	''' <summary>
	''' Nested, so each resolver can name its action action_noparam without clashing with the
	''' same-named classes in the other resolvers.
	''' </summary>
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Registers the action under the key "noparam" with the caller's attributes,
			' OfficeMsoLanguageIDType.Id as subject and IntegerType.Id as result.
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		''' <summary>
		''' Matches only a parameterless access; the resolver, scope and context arguments are never
		''' consulted.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.Has0Params) Then Return True 
			' An access with one or more parameters reaches this line, and this action declines
			' it.
			Return False
		End Function

		''' <summary>
		''' Has no branches, so every call gives the same value: here the accessor ends up holding
		''' IntegerType.Result(2077).
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			x = IntegerType.Result(2077)
			' The result is stored on the accessor before being returned, so a caller can read it
			' from the accessor or from the return value; the resolved flag is set in between.
			accessor.result = x
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDSwedish
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDSwedishResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Same single-action setup as the other resolvers; CanAssignValue is the only attribute
	''' passed.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			' Lower-cased, this becomes "msolanguageidswedish", the last segment of Id below.
			Return "msoLanguageIDSwedish"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' Differs from the previous resolver's Id only by its missing "finland" suffix; TypeId
			' exposes exactly this text.
			Return "office.msolanguageid.msolanguageidswedish"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Has0Params decides the match on its own; no other property of the accessor is
			' checked.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		''' <summary>
		''' Builds IntegerType.Result(1053) and records it on the accessor; the steps are identical
		''' to every other resolver's Execute.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' This number is the only thing that sets the value this constant resolves to;
			' CanHandle, the type ids and the names do not depend on it.
			x = IntegerType.Result(1053)
			accessor.result = x
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDSwissFrench
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDSwissFrenchResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Adds one action with CanAssignValue; nothing else is registered by this class.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			' Lower-cased, this matches the final segment of Id, "msolanguageidswissfrench".
			Return "msoLanguageIDSwissFrench"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msolanguageid.msolanguageidswissfrench"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			' Instance access to the shared Id, so callers holding an IElementResolver get the
			' same string.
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Subject and result ids passed here must match SubjectTypeIds and ResultTypeIds of
			' the enclosing resolver.
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' True only for a zero-parameter access; any other access returns False on the next
			' line.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Fixed value 4108, wrapped as an IntegerType result; scope and context have no effect
			' on it.
			x = IntegerType.Result(4108)
			accessor.result = x
			' Flags the accessor so its result is marked as resolved once Execute returns.
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDSwissGerman
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDSwissGermanResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Single action, CanAssignValue attribute, appended to the inherited _actions list.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			' Name used for this constant; Id below is this text lower-cased under the
			' "office.msolanguageid." prefix.
			Return "msoLanguageIDSwissGerman"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Declares OfficeMsoLanguageIDType as the subject, the same as every resolver in this
			' file.
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msolanguageid.msolanguageidswissgerman"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Has0Params alone decides the match; with parameters the action is not applicable.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Gives 2055 on every call; the accessor receives this value and the same object is
			' returned.
			x = IntegerType.Result(2055)
			accessor.result = x
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDSwissItalian
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDSwissItalianResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' One action with CanAssignValue; this resolver adds no other action.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			' Lower-cased, this text ends Id as "msolanguageidswissitalian".
			Return "msoLanguageIDSwissItalian"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msolanguageid.msolanguageidswissitalian"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			' Shares the "constant" image key with its neighbours.
			Return "constant"
		End Get
	End Property

	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Registers the action under "noparam", the same key used by every action in this
			' file.
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Fixed 2064; no argument changes the value produced.
			x = IntegerType.Result(2064)
			accessor.result = x
			' Marks the accessor resolved after its result has been set.
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDSyriac
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDSyriacResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Registers the lone noparam action, created with CanAssignValue.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoLanguageIDSyriac"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' Type id string; TypeId returns it unchanged.
			Return "office.msolanguageid.msolanguageidsyriac"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Returns True only when the access has no parameters.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Each call produces IntegerType.Result(1114), stored on accessor.result and then
			' returned.
			x = IntegerType.Result(1114)
			accessor.result = x
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDTajik
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDTajikResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Adds one action with CanAssignValue to _actions.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			' Lower-cased, it forms the Id tail "msolanguageidtajik".
			Return "msoLanguageIDTajik"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msolanguageid.msolanguageidtajik"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Subject OfficeMsoLanguageIDType.Id and result IntegerType.Id, in that order after
			' the key and attributes.
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Fixed value 1064, independent of resolver, scope and context.
			x = IntegerType.Result(1064)
			accessor.result = x
			accessor.resolved = True
			' Returns the object just stored, not a new one, so the return value and
			' accessor.result are the same reference.
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDTamazightLatin
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDTamazightLatinResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' One action, CanAssignValue, added in the same way as in the other resolvers.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			' Differs from the next resolver's name only by the "Latin" suffix; Id differs the
			' same way.
			Return "msoLanguageIDTamazightLatin"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msolanguageid.msolanguageidtamazightlatin"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Matches only when Has0Params holds.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Yields 2143 every time; this is the only place the number appears in this class.
			x = IntegerType.Result(2143)
			accessor.result = x
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDTamazight
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDTamazightResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Single noparam action, attribute CanAssignValue.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoLanguageIDTamazight"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' Shares its prefix with the TamazightLatin Id and lacks only the "latin" ending.
			Return "office.msolanguageid.msolanguageidtamazight"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' A parameterless access is accepted; everything else falls to False.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Fixed 1119, wrapped by IntegerType.Result and placed on the accessor.
			x = IntegerType.Result(1119)
			accessor.result = x
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDTamil
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDTamilResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Adds the only action this resolver offers.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoLanguageIDTamil"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' Result type IntegerType.Id, which matches the wrapper Execute builds.
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msolanguageid.msolanguageidtamil"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Accepts only when the accessor has zero parameters.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Always 1097 for this resolver; Execute takes no input into account.
			x = IntegerType.Result(1097)
			accessor.result = x
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDTatar
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDTatarResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' One action, CanAssignValue, appended to _actions.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			' Lower-cased, it becomes "msolanguageidtatar" in Id.
			Return "msoLanguageIDTatar"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msolanguageid.msolanguageidtatar"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Has0Params alone gates this action.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Produces IntegerType.Result(1092) on every call.
			x = IntegerType.Result(1092)
			accessor.result = x
			' The resolved flag is set after the result, matching every other Execute in this
			' file.
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDTelugu
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDTeluguResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Single action with CanAssignValue.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoLanguageIDTelugu"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' Id for TypeId; it ends in the lower-cased Name.
			Return "office.msolanguageid.msolanguageidtelugu"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Matches parameterless accesses only.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Fixed 1098; the accessor gets this value and the same object is returned.
			x = IntegerType.Result(1098)
			accessor.result = x
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDThai
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDThaiResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' One action, CanAssignValue, added to _actions.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoLanguageIDThai"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' Lower-cased Name under the shared "office.msolanguageid." prefix.
			Return "office.msolanguageid.msolanguageidthai"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Returns True only for a zero-parameter access.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Yields 1054 regardless of scope or context.
			x = IntegerType.Result(1054)
			accessor.result = x
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDTibetan
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDTibetanResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Adds the lone noparam action with CanAssignValue.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoLanguageIDTibetan"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' Id string; TypeId returns it as is.
			Return "office.msolanguageid.msolanguageidtibetan"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Has0Params decides acceptance.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Fixed 1105 is stored on the accessor and returned.
			x = IntegerType.Result(1105)
			accessor.result = x
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDTigrignaEritrea
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDTigrignaEritreaResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' One action, CanAssignValue.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			' Shares the "msoLanguageIDTigrigna" stem with the next resolver; only the "Eritrea"
			' ending tells them apart.
			Return "msoLanguageIDTigrignaEritrea"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msolanguageid.msolanguageidtigrignaeritrea"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Accepts only parameterless accesses.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Fixed 2163, different from the 1139 of the Ethiopic resolver below despite the
			' shared stem.
			x = IntegerType.Result(2163)
			accessor.result = x
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class

' -------------------------------------------------------------
' msoLanguageIDTigrignaEthiopic
' -------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDTigrignaEthiopicResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Registers the single noparam action with CanAssignValue.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a0 As New action_noparam(ResolverActionAttributes.CanAssignValue)
		_actions.Add(a0)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoLanguageIDTigrignaEthiopic"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' Lower-cased Name with the shared prefix; TypeId returns it.
			Return "office.msolanguageid.msolanguageidtigrignaethiopic"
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
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub
	
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Matches only when the accessor has zero parameters.
			If (accessor.Has0Params) Then Return True 
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim x As Result					' enumeration
			' Fixed 1139 for every call; this number is the only value this resolver can produce.
			x = IntegerType.Result(1139)
			accessor.result = x
			' Marks the accessor resolved once its result has been set, as in every action in this
			' file.
			accessor.resolved = True
			Return accessor.result
		End Function
	
	End Class
	
End Class
