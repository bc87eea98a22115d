' Exposes the black-and-white mode enumeration to scripts as ten fixed integer constants, one
' resolver class per name. Each class is exported through MEF as an IElementResolver, so the
' composition container collects it without explicit registration. Each class's InitializeMetadata
' adds one nested action_noparam to the inherited _actions list. Every constant is looked up on a
' subject with OfficeMsoBlackWhiteModeType.Id and yields an IntegerType result. When an element is
' resolved, the action's CanHandle accepts only a reference without parameters, and Execute builds
' the integer, stores it on the accessor, flags the accessor as resolved and returns that same
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'msoBlackWhiteAutomatic
<Export(GetType(IElementResolver))> _
Public Class msoBlackWhiteAutomaticResolver
	Inherits AbstractOfficeResolver

	''' <summary>
	''' Called by the base class to fill _actions. Every resolver in this file adds exactly one
	''' action, always with attribute value 128.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a_noparam_0 As New action_noparam(128)
		_actions.Add(a_noparam_0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			' The script-visible name, in the same mixed case as the comment above the class.
			Return "msoBlackWhiteAutomatic"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' All ten resolvers here share this subject type id, so they resolve only on a value
			' of the black-and-white mode type.
			Return OfficeMsoBlackWhiteModeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Built as "office.msoblackwhitemode." followed by the lowercase constant name. The
			' same pattern holds for every Id in this file.
			Return "office.msoblackwhitemode.msoblackwhiteautomatic"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			' Returning the shared Id keeps TypeId and the type-level identifier identical.
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property

	' Integer result = 1
	' App.msoBlackWhiteAutomatic
	Public Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The subject and result ids given to the base constructor repeat this resolver's
			' SubjectTypeIds and ResultTypeIds; change them together.
			MyBase.New("noparam", attributes, OfficeMsoBlackWhiteModeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' True only for zero parameters, so msoBlackWhiteAutomatic resolves while
			' msoBlackWhiteAutomatic(0) does not.
			If accessor.Has0Params Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Trace: for a bare reference, Execute produces an IntegerType result holding 1, the
			' smallest positive value in this file.
			Dim actionResult As Result = IntegerType.Result(1)
			accessor.result = actionResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

'msoBlackWhiteBlack
<Export(GetType(IElementResolver))> _
Public Class msoBlackWhiteBlackResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' One action with attributes 128, as in every other constant resolver.
		Dim a_noparam_0 As New action_noparam(128)
		_actions.Add(a_noparam_0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoBlackWhiteBlack"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Looked up on the black-and-white mode type, not on the top-level OfficeType.
			Return OfficeMsoBlackWhiteModeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoblackwhitemode.msoblackwhiteblack"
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

	' Integer result = 8
	' App.msoBlackWhiteBlack
	Public Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoBlackWhiteModeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Any argument list makes this return False, and since _actions holds no second
			' action, the name does not resolve with arguments.
			If accessor.Has0Params Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Produces 8. Each class in this file returns its own distinct literal.
			Dim actionResult As Result = IntegerType.Result(8)
			accessor.result = actionResult
			accessor.resolved = True
			' The returned object is the same one just stored in accessor.result.
			Return accessor.result
		End Function
	End Class

End Class

'msoBlackWhiteBlackTextAndLine
<Export(GetType(IElementResolver))> _
Public Class msoBlackWhiteBlackTextAndLineResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a_noparam_0 As New action_noparam(128)
		_actions.Add(a_noparam_0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			' The longest constant name in the file; its Id below is the same name in lowercase.
			Return "msoBlackWhiteBlackTextAndLine"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoBlackWhiteModeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Lowercase form of the Name, prefixed by the enumeration id.
			Return "office.msoblackwhitemode.msoblackwhiteblacktextandline"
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

	' Integer result = 6
	' App.msoBlackWhiteBlackTextAndLine
	Public Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoBlackWhiteModeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Zero parameters gives True; anything else gives False.
			If accessor.Has0Params Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Produces 6. The classes appear in name order, not value order, so values jump from 8
			' to 6 to 10 down the file.
			Dim actionResult As Result = IntegerType.Result(6)
			accessor.result = actionResult
			' resolved is set only after result has been assigned, so the accessor is never marked
			' resolved without a result.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

'msoBlackWhiteDontShow
<Export(GetType(IElementResolver))> _
Public Class msoBlackWhiteDontShowResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a_noparam_0 As New action_noparam(128)
		_actions.Add(a_noparam_0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			' Constant name used by scripts, here msoBlackWhiteDontShow.
			Return "msoBlackWhiteDontShow"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' The same subject id as the other nine resolvers.
			Return OfficeMsoBlackWhiteModeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoblackwhitemode.msoblackwhitedontshow"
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

	' Integer result = 10
	' App.msoBlackWhiteDontShow
	Public Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoBlackWhiteModeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Rejects any call that supplies parameters.
			If accessor.Has0Params Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Produces 10, the largest value in this file.
			Dim actionResult As Result = IntegerType.Result(10)
			accessor.result = actionResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

'msoBlackWhiteGrayOutline
<Export(GetType(IElementResolver))> _
Public Class msoBlackWhiteGrayOutlineResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a_noparam_0 As New action_noparam(128)
		_actions.Add(a_noparam_0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			' Constant name for the gray outline mode.
			Return "msoBlackWhiteGrayOutline"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoBlackWhiteModeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoblackwhitemode.msoblackwhitegrayoutline"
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

	' Integer result = 5
	' App.msoBlackWhiteGrayOutline
	Public Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoBlackWhiteModeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Accepts only the parameterless form.
			If accessor.Has0Params Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Produces 5. For example, a bare msoBlackWhiteGrayOutline resolves to an IntegerType
			' result holding 5.
			Dim actionResult As Result = IntegerType.Result(5)
			accessor.result = actionResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

'msoBlackWhiteGrayScale
<Export(GetType(IElementResolver))> _
Public Class msoBlackWhiteGrayScaleResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a_noparam_0 As New action_noparam(128)
		_actions.Add(a_noparam_0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			' Shares its value 2 with msoBevelRelaxedInset in the bevel file, but the two resolve
			' on different subject types.
			Return "msoBlackWhiteGrayScale"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoBlackWhiteModeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoblackwhitemode.msoblackwhitegrayscale"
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

	' Integer result = 2
	' App.msoBlackWhiteGrayScale
	Public Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoBlackWhiteModeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' The same zero-parameter gate as every action here.
			If accessor.Has0Params Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Produces 2, although this class follows GrayOutline, which returns 5, in file order.
			Dim actionResult As Result = IntegerType.Result(2)
			accessor.result = actionResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

'msoBlackWhiteHighContrast
<Export(GetType(IElementResolver))> _
Public Class msoBlackWhiteHighContrastResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a_noparam_0 As New action_noparam(128)
		_actions.Add(a_noparam_0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			' Constant name for the high-contrast mode.
			Return "msoBlackWhiteHighContrast"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoBlackWhiteModeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoblackwhitemode.msoblackwhitehighcontrast"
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
	' App.msoBlackWhiteHighContrast
	Public Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' As in every constant action, the ids passed here must match the outer class's
			' SubjectTypeIds and ResultTypeIds.
			MyBase.New("noparam", attributes, OfficeMsoBlackWhiteModeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only the bare name is handled.
			If accessor.Has0Params Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Produces 7. msoBevelSoftRound also returns 7, but on the bevel-type subject.
			Dim actionResult As Result = IntegerType.Result(7)
			accessor.result = actionResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

'msoBlackWhiteInverseGrayScale
<Export(GetType(IElementResolver))> _
Public Class msoBlackWhiteInverseGrayScaleResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a_noparam_0 As New action_noparam(128)
		_actions.Add(a_noparam_0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			' Constant name for the inverse grayscale mode.
			Return "msoBlackWhiteInverseGrayScale"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoBlackWhiteModeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoblackwhitemode.msoblackwhiteinversegrayscale"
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
	' App.msoBlackWhiteInverseGrayScale
	Public Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoBlackWhiteModeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' No parameters means True; any others mean False.
			If accessor.Has0Params Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Produces 4. Each value is fixed in code, and nothing on the subject or in the scope
			' changes it.
			Dim actionResult As Result = IntegerType.Result(4)
			accessor.result = actionResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

'msoBlackWhiteLightGrayScale
<Export(GetType(IElementResolver))> _
Public Class msoBlackWhiteLightGrayScaleResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a_noparam_0 As New action_noparam(128)
		_actions.Add(a_noparam_0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			' Constant name for the light grayscale mode.
			Return "msoBlackWhiteLightGrayScale"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoBlackWhiteModeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoblackwhitemode.msoblackwhitelightgrayscale"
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

	' Integer result = 3
	' App.msoBlackWhiteLightGrayScale
	Public Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoBlackWhiteModeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Accepts only the parameterless reference.
			If accessor.Has0Params Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Produces 3. The scope, context and resolver arguments go unused, and only the
			' accessor is touched.
			Dim actionResult As Result = IntegerType.Result(3)
			accessor.result = actionResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class

'msoBlackWhiteMixed
<Export(GetType(IElementResolver))> _
Public Class msoBlackWhiteMixedResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a_noparam_0 As New action_noparam(128)
		_actions.Add(a_noparam_0)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			' Constant name for the mixed mode.
			Return "msoBlackWhiteMixed"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoBlackWhiteModeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoblackwhitemode.msoblackwhitemixed"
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
	' App.msoBlackWhiteMixed
	Public Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoBlackWhiteModeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' The zero-parameter gate is the same as in the other nine classes.
			If accessor.Has0Params Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Produces -2, the only negative value in this file; msoBevelTypeMixed in the bevel
			' file returns the same value.
			Dim actionResult As Result = IntegerType.Result(-2)
			accessor.result = actionResult
			accessor.resolved = True
			' The caller receives the exact Result instance now held in accessor.result.
			Return accessor.result
		End Function
	End Class

End Class
