' Registers script-element resolvers for the bevel-type enumeration. MsoBevelTypeResolver is
' looked up on the OfficeType subject and yields a result that carries the MsoBevelType type id
' but no value. Five constant resolvers are looked up on that MsoBevelType subject, and each
' yields a fixed integer. Each class is exported through MEF as an IElementResolver and adds one
' nested action_noparam to the inherited _actions list in InitializeMetadata. When an element is
' resolved, that action's CanHandle accepts only access with no parameters, and Execute stores the
' result on the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'msoBevelType
<Export(GetType(IElementResolver))> _
Public Class MsoBevelTypeResolver
	Inherits AbstractOfficeResolver

	''' <summary>
	''' The base class calls this to fill _actions. This resolver registers one action built with
	''' attribute value 0, while every constant resolver below passes 128.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a_noparam_0 As New action_noparam(0)
		_actions.Add(a_noparam_0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			' The script-visible name begins with an upper-case M, unlike the constant names
			' below, so use it exactly as written.
			Return "MsoBevelType"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' The constant resolvers in this file take this same id as their SubjectTypeIds, which
			' links them to this resolver's result; a rename has to change both sides.
			Return OfficeMsoBevelTypeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' The subject is OfficeType, so this name is looked up on the top-level type rather
			' than on another enumeration.
			Return OfficeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Being Shared, this id can be read without an instance. Each constant id below
			' extends it with a dot and its own lowercase name, for example
			' "office.msobeveltype.msobevelriblet".
			Return "office.msobeveltype"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			' Returning the shared Id keeps the instance identifier and the type-level identifier
			' identical.
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			' This image key belongs to this enumeration alone; each constant resolver returns the
			' shared key "constant".
			Return "msobeveltype"
		End Get
	End Property

	' MsoBevelType result = 
	' App.msoBevelType
	Public Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Passes the action name, the attributes, then the subject and result type ids. These
			' two ids repeat the resolver's SubjectTypeIds and ResultTypeIds and must be changed
			' together with them.
			MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBevelTypeType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only a bare reference with no argument list qualifies. Any parameters make this, the
			' resolver's only action, decline.
			If accessor.Has0Params Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Unlike the constant actions, this one creates an empty Result and sets only its
			' TypeId, so the caller gets a value typed as MsoBevelType with no data filled in
			' here.
			Dim actionResult As New Result
			actionResult.TypeId = OfficeMsoBevelTypeType.Id
			' The result is written to the accessor before resolved is set, and the same object is
			' returned, so a caller can read it from the accessor or from the return value.
			accessor.result = actionResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class


'msoBevelRelaxedInset
<Export(GetType(IElementResolver))> _
Public Class msoBevelRelaxedInsetResolver
Inherits AbstractOfficeResolver

Protected Overrides Sub InitializeMetadata()
	' Registers the single zero-parameter action with attribute value 128, the same value every
	' constant resolver in this file passes.
	Dim a_noparam_0 As New action_noparam(128)
	_actions.Add(a_noparam_0)
End Sub

Public Overrides ReadOnly Property Name() As String
	Get
		Return "msoBevelRelaxedInset"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		' The result type is IntegerType, which matches the IntegerType.Result call in Execute.
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		' The subject is the enumeration type that MsoBevelTypeResolver produces, so this name
		' resolves on that resolver's result.
		Return OfficeMsoBevelTypeType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() As String
	Get
		' The id is the parent id "office.msobeveltype" plus the lowercase constant name.
		Return "office.msobeveltype.msobevelrelaxedinset"
	End Get
End Property
Public Overrides ReadOnly Property TypeId() As String
	Get
		Return Id
	End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
	Get
		' This image key is shared by all the constant resolvers in the document.
		Return "constant"
	End Get
End Property

' Integer result = 2
' App.msoBevelRelaxedInset
Public Class action_noparam
	Inherits ElementResolverAction
	Public Sub New(ByVal attributes As ResolverActionAttributes)
		MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
	End Sub

	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
		' A reference with no parameters returns True; msoBevelRelaxedInset(1) would return False,
		' and the constant would not resolve.
		If accessor.Has0Params Then Return True
		Return False
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
		' Trace: a bare reference passes CanHandle, then IntegerType.Result(2) builds a result
		' typed IntegerType.Id that holds 2, which is stored on the accessor and returned.
		Dim actionResult As Result = IntegerType.Result(2)
		accessor.result = actionResult
		accessor.resolved = True
		Return accessor.result
	End Function
End Class

End Class

'msoBevelRiblet
<Export(GetType(IElementResolver))> _
Public Class msoBevelRibletResolver
Inherits AbstractOfficeResolver

Protected Overrides Sub InitializeMetadata()
	Dim a_noparam_0 As New action_noparam(128)
	_actions.Add(a_noparam_0)
End Sub

Public Overrides ReadOnly Property Name() As String
	Get
		Return "msoBevelRiblet"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoBevelTypeType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() As String
	Get
		Return "office.msobeveltype.msobevelriblet"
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

' Integer result = 11
' App.msoBevelRiblet
Public Class action_noparam
	Inherits ElementResolverAction
	Public Sub New(ByVal attributes As ResolverActionAttributes)
		MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
	End Sub

	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
		If accessor.Has0Params Then Return True
		Return False
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
		' The flow is the same as for the other constants; only the literal changes, here 11, the
		' largest value in this file.
		Dim actionResult As Result = IntegerType.Result(11)
		accessor.result = actionResult
		accessor.resolved = True
		Return accessor.result
	End Function
End Class

End Class

'msoBevelSlope
<Export(GetType(IElementResolver))> _
Public Class msoBevelSlopeResolver
Inherits AbstractOfficeResolver

Protected Overrides Sub InitializeMetadata()
	Dim a_noparam_0 As New action_noparam(128)
	_actions.Add(a_noparam_0)
End Sub

Public Overrides ReadOnly Property Name() As String
	Get
		Return "msoBevelSlope"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoBevelTypeType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() As String
	Get
		Return "office.msobeveltype.msobevelslope"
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

' Integer result = 4
' App.msoBevelSlope
Public Class action_noparam
	Inherits ElementResolverAction
	Public Sub New(ByVal attributes As ResolverActionAttributes)
		MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
	End Sub

	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
		If accessor.Has0Params Then Return True
		Return False
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
		' Builds the integer 4. No two constants in this file share a value.
		Dim actionResult As Result = IntegerType.Result(4)
		accessor.result = actionResult
		accessor.resolved = True
		Return accessor.result
	End Function
End Class

End Class

'msoBevelSoftRound
<Export(GetType(IElementResolver))> _
Public Class msoBevelSoftRoundResolver
Inherits AbstractOfficeResolver

Protected Overrides Sub InitializeMetadata()
	Dim a_noparam_0 As New action_noparam(128)
	_actions.Add(a_noparam_0)
End Sub

Public Overrides ReadOnly Property Name() As String
	Get
		Return "msoBevelSoftRound"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoBevelTypeType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() As String
	Get
		Return "office.msobeveltype.msobevelsoftround"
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

' Integer result = 7
' App.msoBevelSoftRound
Public Class action_noparam
	Inherits ElementResolverAction
	Public Sub New(ByVal attributes As ResolverActionAttributes)
		MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
	End Sub

	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
		If accessor.Has0Params Then Return True
		Return False
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
		' Builds the integer 7. The black-and-white mode file also returns 7 for
		' msoBlackWhiteHighContrast, but under a different subject type.
		Dim actionResult As Result = IntegerType.Result(7)
		accessor.result = actionResult
		accessor.resolved = True
		Return accessor.result
	End Function
End Class

End Class

'msoBevelTypeMixed
<Export(GetType(IElementResolver))> _
Public Class msoBevelTypeMixedResolver
Inherits AbstractOfficeResolver

Protected Overrides Sub InitializeMetadata()
	Dim a_noparam_0 As New action_noparam(128)
	_actions.Add(a_noparam_0)
End Sub

Public Overrides ReadOnly Property Name() As String
	Get
		Return "msoBevelTypeMixed"
	End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
	Get
		Return IntegerType.Id
	End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
	Get
		Return OfficeMsoBevelTypeType.Id
	End Get
End Property

Public Shared ReadOnly Property Id() As String
	Get
		Return "office.msobeveltype.msobeveltypemixed"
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

' Integer result = -2
' App.msoBevelTypeMixed
Public Class action_noparam
	Inherits ElementResolverAction
	Public Sub New(ByVal attributes As ResolverActionAttributes)
		MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
	End Sub

	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
		If accessor.Has0Params Then Return True
		Return False
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
		' -2 is the only negative value in this file. msoBlackWhiteMixed in the black-and-white
		' mode file returns the same -2.
		Dim actionResult As Result = IntegerType.Result(-2)
		accessor.result = actionResult
		accessor.resolved = True
		Return accessor.result
	End Function
End Class

End Class
