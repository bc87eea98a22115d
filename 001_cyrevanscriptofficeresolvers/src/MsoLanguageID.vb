' Defines one resolver class per named language-ID constant, and exports each one to MEF under the
' IElementResolver contract so that a composition container can gather them as a set. Each
' resolver registers a single nested action_noparam in InitializeMetadata. That action accepts an
' element access only when the accessor carries no parameters, and it answers with a fixed integer
' wrapped by IntegerType.Result. The resolver describes itself through Name, a dotted Id, TypeId,
' the subject type OfficeMsoLanguageIDType and the result type IntegerType, and its action repeats
' the same two type ids in its base constructor call. Execute leaves the answer on the accessor by
' setting result and then resolved, and returns that same result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' MEF discovers exported parts by contract type, so without this attribute the class stays out of
''' any container that imports IElementResolver, even though it still compiles.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDMalteseResolver
	Inherits AbstractOfficeResolver

	''' <summary>
	''' Registers this resolver's only action by adding it to the inherited _actions collection.
	''' ResolverActionAttributes.None gives it no attribute flags. Every resolver in this file has
	''' this shape: exactly one action, created here.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	''' <summary>
	''' Name is the mixed-case spelling of the constant, and the Id below is derived from it by
	''' lowercasing and adding a prefix.
	''' </summary>
	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDMaltese"
		End Get
	End Property

	''' <summary>
	''' Despite the plural property name, a single type id is returned. It is the same
	''' IntegerType.Id that action_noparam passes as its result type, so both describe the integer
	''' that Execute produces.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	''' <summary>
	''' Id is written out literally, not computed from Name. For example, "msoLanguageIDMaltese"
	''' lowercased is "msolanguageidmaltese", and adding the prefix "office.msolanguageid." gives
	''' the string here. Renaming the constant means editing both strings by hand.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msolanguageid.msolanguageidmaltese"
		End Get
	End Property

	''' <summary>
	''' TypeId forwards to the shared Id, so code holding an instance and code holding only the
	''' class read the same identifier.
	''' </summary>
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDMalteseResolver.Id
		End Get
	End Property

	''' <summary>
	''' Each resolver in this file returns the same image key, "constant".
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	''' <summary>
	''' The nested action holds the resolver's behaviour. Its base constructor receives, in order,
	''' the action name "noparam", the attribute flags, the subject type id and the result type id.
	''' </summary>
	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub

		''' <summary>
		''' Accepts the access only when the accessor reports zero parameters, so a use written with
		''' arguments is declined by this action. The If/Else gives the same result as returning
		''' Has0Params directly.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True Else Return False
		End Function

		''' <summary>
		''' Wraps the fixed value 1082 as an integer result on every call, stores it on the
		''' accessor, marks the accessor resolved, and returns the stored object. The caller
		''' therefore gets the same value from the return and from the accessor.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim result = IntegerType.Result(1082)
			accessor.result = result
			' resolved is set only after result is assigned, so anything that checks the flag
			' finds the value already in place.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Follows the same pattern as the Maltese resolver; only the names, the Id string and the returned
''' integer differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDManipuriResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDManipuri"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' OfficeMsoLanguageIDType.Id is also the subject id passed to action_noparam's constructor.
	''' The two are written separately, so changing one needs the matching change in the other.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id is the prefix "office.msolanguageid." plus Name in lower case, which here gives
			' "msolanguageidmanipuri".
			Return "office.msolanguageid.msolanguageidmanipuri"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDManipuriResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			' Any arguments make this action decline the access; only a bare reference to the
			' constant gets through.
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The constant carried by this resolver is 1112. It is the only line that differs in
			' behaviour from the neighbouring resolvers.
			Dim result = IntegerType.Result(1112)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Another single-action constant resolver; it differs from the others only in Name, Id and the
''' value 1153.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDMaoriResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDMaori"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Lowercasing "msoLanguageIDMaori" and adding the shared prefix gives this Id.
			Return "office.msolanguageid.msolanguageidmaori"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' TypeId names this class explicitly. A class copied from this one that kept the old
			' class name here would report the wrong Id.
			Return msoLanguageIDMaoriResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 1153 for every zero-parameter access; the value does not vary with the scope
			' or context passed in.
			Dim result = IntegerType.Result(1153)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Marathi variant of the same resolver shape, returning 1102.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDMarathiResolver
	Inherits AbstractOfficeResolver

	''' <summary>
	''' The action instance is created fresh here, not shared, so each resolver instance owns its
	''' own action_noparam.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDMarathi"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id is "office.msolanguageid." followed by the lowercased Name
			' "msolanguageidmarathi".
			Return "office.msolanguageid.msolanguageidmarathi"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDMarathiResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The fixed value is 1102. Setting result and resolved on the accessor happens in the
			' same order as in every other action in this file.
			Dim result = IntegerType.Result(1102)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Resolver for a constant whose name joins two words; the Id still simply lowercases the whole
''' Name.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDMexicanSpanishResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDMexicanSpanish"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' A worked example of the rule: "msoLanguageIDMexicanSpanish" becomes
			' "msolanguageidmexicanspanish", with no separator inserted between "mexican" and
			' "spanish".
			Return "office.msolanguageid.msolanguageidmexicanspanish"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDMexicanSpanishResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The subject and result ids here match SubjectTypeIds and ResultTypeIds on the outer
			' class.
			MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The constant is 2058, which is wider than the values near 1000 used by most
			' resolvers here. IntegerType.Result receives it unchanged.
			Dim result = IntegerType.Result(2058)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Resolver whose constant is negative; otherwise it has the same shape as the rest.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDMixedResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDMixed"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id follows the lowercase rule: "msolanguageidmixed" after the shared prefix.
			Return "office.msolanguageid.msolanguageidmixed"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDMixedResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			' The zero-parameter test is the same as elsewhere, so the sign of the returned
			' constant plays no part in whether the action applies.
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' -2 is passed through as it is. Neither CanHandle nor Execute checks the sign, so a
			' negative constant resolves exactly like the positive ones.
			Dim result = IntegerType.Result(-2)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Mongolian variant of the constant resolver, returning 1104.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDMongolianResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDMongolian"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id is the shared prefix plus the lowercased Name, "msolanguageidmongolian".
			Return "office.msolanguageid.msolanguageidmongolian"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDMongolianResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' 1104 is wrapped and stored on the accessor, then returned. The returned object is
			' the one just assigned to accessor.result.
			Dim result = IntegerType.Result(1104)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Nepali variant of the constant resolver, returning 1121.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDNepaliResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDNepali"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id is the lowercased Name "msolanguageidnepali" after "office.msolanguageid.".
			Return "office.msolanguageid.msolanguageidnepali"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDNepaliResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The constant here is 1121. As in the other actions, no parameter values are read,
			' because CanHandle admits only accessors with none.
			Dim result = IntegerType.Result(1121)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Resolver for the constant whose value is zero.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDNoneResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDNone"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id is the shared prefix plus "msolanguageidnone".
			Return "office.msolanguageid.msolanguageidnone"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDNoneResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Zero is a real result here: Execute still sets resolved to True, so this constant
			' counts as resolved with value 0, not as unresolved.
			Dim result = IntegerType.Result(0)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' No-proofing variant of the constant resolver, returning 1024.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDNoProofingResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDNoProofing"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id is the lowercased Name, "msolanguageidnoproofing", after the prefix; the capital
			' P in Name becomes lower case.
			Return "office.msolanguageid.msolanguageidnoproofing"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDNoProofingResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The fixed value is 1024, wrapped by IntegerType.Result like every other constant in
			' this file.
			Dim result = IntegerType.Result(1024)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Resolver whose Name and Id keep the spelling "Bokmol" as written; scripts must use that spelling
''' for the lookup to match.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDNorwegianBokmolResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDNorwegianBokmol"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Lowercasing gives "msolanguageidnorwegianbokmol". Any change to the spelling in Name
			' has to be repeated here and in nothing else, because TypeId reads this property.
			Return "office.msolanguageid.msolanguageidnorwegianbokmol"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDNorwegianBokmolResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 1044 for a parameterless access.
			Dim result = IntegerType.Result(1044)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Nynorsk counterpart of the Bokmol resolver, with its own Id and the value 2068.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDNorwegianNynorskResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDNorwegianNynorsk"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id is the prefix plus "msolanguageidnorwegiannynorsk".
			Return "office.msolanguageid.msolanguageidnorwegiannynorsk"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDNorwegianNynorskResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The constant is 2068; the two Norwegian resolvers share no code and differ only in
			' their strings and values.
			Dim result = IntegerType.Result(2068)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Oriya variant of the constant resolver, returning 1096.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDOriyaResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDOriya"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id is the shared prefix plus the lowercased Name "msolanguageidoriya".
			Return "office.msolanguageid.msolanguageidoriya"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDOriyaResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' 1096 is the value stored on the accessor; resolved is then set so the access counts
			' as done.
			Dim result = IntegerType.Result(1096)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Oromo variant of the constant resolver, returning 1138.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDOromoResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDOromo"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id is "office.msolanguageid." plus "msolanguageidoromo".
			Return "office.msolanguageid.msolanguageidoromo"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDOromoResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The constant here is 1138, produced the same way for every zero-parameter access.
			Dim result = IntegerType.Result(1138)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Pashto variant of the constant resolver, returning 1123.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDPashtoResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDPashto"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id is the lowercased Name "msolanguageidpashto" after the prefix.
			Return "office.msolanguageid.msolanguageidpashto"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDPashtoResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Wraps 1123, stores it on the accessor and marks it resolved.
			Dim result = IntegerType.Result(1123)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class


''' <summary>
''' Polish variant of the constant resolver, returning 1045.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDPolishResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLanguageIDPolish"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoLanguageIDType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id is the prefix plus "msolanguageidpolish", matching Name in lower case.
			Return "office.msolanguageid.msolanguageidpolish"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return msoLanguageIDPolishResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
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
			' Accessors with parameters are declined here as in every action above; only
			' Has0Params decides.
			If accessor.Has0Params Then Return True Else Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The fixed value is 1045. Like the other actions, Execute returns accessor.result
			' rather than the local, so the returned object is the one the accessor holds.
			Dim result = IntegerType.Result(1045)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class
