Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Exported through MEF under the IElementResolver contract, so a composition container
''' importing that contract picks it up. Every resolver in this file follows this same shape and
''' differs only in Name, Id and the returned code.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeDownArrowCalloutResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Adds a single action flagged HasResult. This resolver answers only through that action.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' The action is built once per resolver. HasResult is handed unchanged to the
		' ElementResolverAction base constructor, together with the name "noparam" and the subject
		' and result type ids fixed inside action_noparam.
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		' InitializeMetadata makes only this one Add, so the resolver puts a single action into
		' the inherited _actions list. A reference that this action turns down finds no second
		' action in this resolver.
		_actions.Add(noparam)
	End Sub
	
	''' <summary>
	''' Nested inside each resolver, so every class in this file can declare its own
	''' action_noparam without a name clash.
	''' </summary>
	Public Class action_noparam
		Inherits ElementResolverAction
		
		''' <summary>
		''' The attributes argument is the only input that can vary between instances. The action
		''' name and both type ids are fixed in the constructor body, so every instance describes
		''' the same subject-to-result pairing.
		''' </summary>
		Public Sub New(attributes As ResolverActionAttributes)
			' The subject and result type ids here must agree with SubjectTypeIds and
			' ResultTypeIds on the outer class. The subject is OfficeMsoAutoShapeTypeType.Id
			' and the result is IntegerType.Id; if they differ, the action and its resolver
			' describe different types.
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only a bare reference with no arguments is handled. Any use that passes
			' parameters makes this return False, and this resolver adds no other action to
			' take it.
			If accessor.Has0Params Then Return True
			' Any accessor with one or more parameters ends here. CanHandle never reads the
			' resolver, scope or context, and it writes nothing to the accessor.
			Return False
		End Function
		
		''' <summary>
		''' Execute does not test Has0Params again; the zero-argument rule exists only in CanHandle.
		''' If this action ever accepts parameters, both methods have to change together.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' The code is fixed: every zero-argument reference to msoShapeDownArrowCallout
			' gets IntegerType.Result(56). Changing it changes the value every script
			' receives. The sixteen codes in this file are all different, so no two names
			' share a result.
			Dim shapeResult As Result = IntegerType.Result(56)
			' Assigning the result replaces whatever accessor.result held before, so a value left
			' over from earlier processing does not survive this call.
			accessor.result = shapeResult
			' Both the result and the resolved flag are set on the accessor before returning.
			' The returned object is the same one stored in accessor.result.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	''' <summary>
	''' The mixed case stays exactly as written here. Id below holds the lowercase form, so a change
	''' in case here does not change Id, but any change in spelling does.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			' This is the spelling scripts use to look the constant up. Id below must be the
			' prefix "office.msoautoshapetype." followed by this name in lowercase.
			Return "msoShapeDownArrowCallout"
		End Get
	End Property
	
	''' <summary>
	''' ResultTypeIds names the same type as three other places: the result id given to the action's
	''' base constructor, the IntegerType.Result call in Execute, and every other resolver in this
	''' file.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	''' <summary>
	''' This is the same id the nested action passes as its subject, which places this constant in
	''' the OfficeMsoAutoShapeTypeType group together with the fifteen other resolvers here.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Because the property is Shared, the id can be read from the class itself without creating or
	''' composing an instance.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			' Example: Name "msoShapeDownArrowCallout" gives
			' "office.msoautoshapetype.msoshapedownarrowcallout". Rename both together.
			Return "office.msoautoshapetype.msoshapedownarrowcallout"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			' Returns the shared Id, so the type-level and instance identifiers cannot drift
			' apart.
			Return Id
		End Get
	End Property
	
	''' <summary>
	''' The key comes back as one plain string rather than a collection, even though the property
	''' name is plural.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			' All sixteen constants in this file share the "constant" image key.
			Return "constant"
		End Get
	End Property
	
End Class

''' <summary>
''' Same shape as msoShapeDownArrowCalloutResolver; only Name, Id and the code differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeDownArrowResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Builds the same single HasResult action as msoShapeDownArrowCalloutResolver. The only thing
	''' that differs is the literal produced in Execute.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	''' <summary>
	''' This action_noparam is its own nested type, separate from the one in the callout resolver.
	''' Editing one copy leaves every other resolver's action unchanged.
	''' </summary>
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		''' <summary>
		''' Accepts only a bare msoShapeDownArrow. If a script adds arguments, this returns False
		''' and the accessor is left untouched.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeDownArrow always resolves to 36 when referenced without arguments.
			Dim shapeResult As Result = IntegerType.Result(36)
			accessor.result = shapeResult
			' resolved is set only after result has been stored, so whenever this call leaves the
			' flag True, result already holds the integer 36.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	''' <summary>
	''' This name is the start of "msoShapeDownArrowCallout", but the two are separate resolvers
	''' with separate Ids and the codes 36 and 56.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeDownArrow"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			' Lowercased Name after the shared prefix: "msoShapeDownArrow" gives
			' "office.msoautoshapetype.msoshapedownarrow".
			Return "office.msoautoshapetype.msoshapedownarrow"
		End Get
	End Property
	
	''' <summary>
	''' Example: TypeId forwards to Id and gives "office.msoautoshapetype.msoshapedownarrow" for
	''' this resolver.
	''' </summary>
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern as the resolvers above.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeDownRibbonResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Registers one HasResult action, so the resolver answers only a bare reference to
	''' msoShapeDownRibbon.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		''' <summary>
		''' The subject id OfficeMsoAutoShapeTypeType.Id and the result id IntegerType.Id have to
		''' match SubjectTypeIds and ResultTypeIds lower in this class.
		''' </summary>
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		''' <summary>
		''' Produces the highest code in the file. The other fifteen literals all lie between 36 and
		''' 90.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeDownRibbon always resolves to 98.
			Dim shapeResult As Result = IntegerType.Result(98)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeDownRibbon"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Worked from Name: the prefix "office.msoautoshapetype." followed by "msoshapedownribbon",
	''' which is Name lowercased, gives the string returned here.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapedownribbon"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	''' <summary>
	''' Returns the same key as every other resolver in this file; nothing in this class sets a key
	''' of its own.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
End Class

''' <summary>
''' Same zero-argument constant pattern; the digit suffix is part of Name and Id.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeExplosion1Resolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Same one-action setup as before. The Explosion1 and Explosion2 resolvers each construct
	''' their own action instance, and neither shares state with the other.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		''' <summary>
		''' Has0Params is the whole test. A True value means the accessor carries no parameters, and
		''' this action claims it.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeExplosion1 resolves to 89, one below msoShapeExplosion2. The two names
			' are distinguished only by the suffix, so keep each code with its own name.
			Dim shapeResult As Result = IntegerType.Result(89)
			accessor.result = shapeResult
			' The accessor is marked resolved only after the 89 has been written to result, and
			' Execute returns that same stored object.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeExplosion1"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Lowercasing leaves the digit unchanged: "msoShapeExplosion1" becomes
	''' "office.msoautoshapetype.msoshapeexplosion1".
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapeexplosion1"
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern as msoShapeExplosion1Resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeExplosion2Resolver
	Inherits AbstractOfficeResolver
	
	Protected Overrides Sub InitializeMetadata()
		' Like every resolver in this file, the action is flagged HasResult, because Execute
		' produces a value on every call.
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		''' <summary>
		''' Returns True for a parameterless reference and False for anything else. No third outcome
		''' exists and no exception is raised.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		''' <summary>
		''' Explosion1 uses 89, so this pair takes consecutive codes. Swapping the two literals
		''' would still compile and would quietly exchange what the two names return.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeExplosion2 resolves to 90.
			Dim shapeResult As Result = IntegerType.Result(90)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeExplosion2"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' The suffix survives lowercasing: "msoShapeExplosion2" maps to
	''' "office.msoautoshapetype.msoshapeexplosion2".
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapeexplosion2"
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern; the flowchart constants start here.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeFlowchartAlternateProcessResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' The flowchart resolvers keep the same single-action setup as the arrow, ribbon and explosion
	''' resolvers above.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		''' <summary>
		''' Every nested action_noparam passes the name "noparam" and the same two type ids. Across
		''' the flowchart actions, only the literal in Execute differs.
		''' </summary>
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeFlowchartAlternateProcess always resolves to 62.
			Dim shapeResult As Result = IntegerType.Result(62)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	Public Overrides ReadOnly Property Name() As String
		Get
			' Name keeps the capitals inside the word; the Id below flattens them to
			' "msoshapeflowchartalternateprocess".
			Return "msoShapeFlowchartAlternateProcess"
		End Get
	End Property
	
	''' <summary>
	''' The result type is integer, as for every constant here. The value Execute stores for this
	''' name is 62.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapeflowchartalternateprocess"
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern as the other flowchart resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeFlowchartCardResolver
	Inherits AbstractOfficeResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		''' <summary>
		''' A reference with arguments gets False, and this action then leaves the accessor's result
		''' and resolved fields as they were.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		''' <summary>
		''' Stores 75 as an IntegerType result. The value comes from the literal alone, not from
		''' scope, context or the accessor.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeFlowchartCard always resolves to 75.
			Dim shapeResult As Result = IntegerType.Result(75)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeFlowchartCard"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Example: "msoShapeFlowchartCard" lowercased is "msoshapeflowchartcard", which is appended to
	''' "office.msoautoshapetype.".
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapeflowchartcard"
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeFlowchartCollateResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' InitializeMetadata only fills _actions. Name, the type ids and ImageKeys come from the
	''' read-only properties lower in the class.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		''' <summary>
		''' The order is to store 79, set resolved, then return the stored result, which is the same
		''' sequence every other Execute in this file follows.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeFlowchartCollate always resolves to 79.
			Dim shapeResult As Result = IntegerType.Result(79)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	''' <summary>
	''' Any change to this spelling needs the matching lowercase change in Id, so that Id remains
	''' the prefix followed by Name in lowercase.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeFlowchartCollate"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapeflowchartcollate"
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeFlowchartConnectorResolver
	Inherits AbstractOfficeResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		''' <summary>
		''' The same type-id pair is passed as in the fifteen other actions:
		''' OfficeMsoAutoShapeTypeType.Id as the subject and IntegerType.Id as the result.
		''' </summary>
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		''' <summary>
		''' Yields 73, two below FlowchartCard's 75. Codes that sit close together in this group are
		''' easy to mix up, so check the literal against Name when editing.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeFlowchartConnector always resolves to 73.
			Dim shapeResult As Result = IntegerType.Result(73)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeFlowchartConnector"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Example: "msoShapeFlowchartConnector" lowercased and added after the shared prefix gives
	''' "office.msoautoshapetype.msoshapeflowchartconnector".
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapeflowchartconnector"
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeFlowchartDataResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Same single HasResult action as the other flowchart resolvers; nothing else is added to
	''' _actions.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		''' <summary>
		''' Like each CanHandle in this file, this returns a Boolean taken from Has0Params alone.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		''' <summary>
		''' Wraps 64 with IntegerType.Result. Any result the accessor held before this call is
		''' overwritten.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeFlowchartData always resolves to 64.
			Dim shapeResult As Result = IntegerType.Result(64)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeFlowchartData"
		End Get
	End Property
	
	''' <summary>
	''' Declares the integer type id that the value stored by Execute carries.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Example: "msoShapeFlowchartData" becomes "office.msoautoshapetype.msoshapeflowchartdata"
	''' once lowercased after the prefix.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapeflowchartdata"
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeFlowchartDecisionResolver
	Inherits AbstractOfficeResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		''' <summary>
		''' A zero-parameter accessor is accepted; an accessor with parameters falls through to
		''' False.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeFlowchartDecision always resolves to 63, next to 62 and 64 used by
			' AlternateProcess and Data.
			Dim shapeResult As Result = IntegerType.Result(63)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeFlowchartDecision"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Example: "msoShapeFlowchartDecision" gives
	''' "office.msoautoshapetype.msoshapeflowchartdecision". Every character after the prefix is the
	''' lowercase Name.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapeflowchartdecision"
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeFlowchartDelayResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' One HasResult action is registered, which makes a bare msoShapeFlowchartDelay the only form
	''' this resolver answers.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		''' <summary>
		''' Stores 84, sets resolved, then returns the stored result, in that order. 84 is the
		''' highest flowchart code below DirectAccessStorage's 87.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeFlowchartDelay always resolves to 84.
			Dim shapeResult As Result = IntegerType.Result(84)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeFlowchartDelay"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Example: "msoShapeFlowchartDelay" lowercased after "office.msoautoshapetype." gives this
	''' string.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapeflowchartdelay"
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern; this has the longest Name and Id in the file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeFlowchartDirectAccessStorageResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Same one-action setup; the length of the name makes no difference to how the resolver is
	''' built.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		''' <summary>
		''' Stores IntegerType.Result(87) on the accessor. As in the other resolvers, the literal is
		''' the only data in the method that belongs to this one constant.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeFlowchartDirectAccessStorage always resolves to 87.
			Dim shapeResult As Result = IntegerType.Result(87)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	''' <summary>
	''' This is the longest name in the file, and its lowercase form has to match the text of Id
	''' character for character.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeFlowchartDirectAccessStorage"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			' Lowercased Name after the shared prefix: "msoShapeFlowchartDirectAccessStorage"
			' gives "office.msoautoshapetype.msoshapeflowchartdirectaccessstorage".
			Return "office.msoautoshapetype.msoshapeflowchartdirectaccessstorage"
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeFlowchartDisplayResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Registers the single HasResult action used by all sixteen resolvers here.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		''' <summary>
		''' Only a parameterless accessor passes, which leaves Execute reachable through this action
		''' solely for a bare msoShapeFlowchartDisplay.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeFlowchartDisplay always resolves to 88, one above DirectAccessStorage.
			Dim shapeResult As Result = IntegerType.Result(88)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeFlowchartDisplay"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Example: "msoShapeFlowchartDisplay" lowercased after the prefix gives
	''' "office.msoautoshapetype.msoshapeflowchartdisplay".
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapeflowchartdisplay"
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeFlowchartDocumentResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' Same single-action setup. Document follows Display in the file, but their codes are far
	''' apart, at 67 and 88.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		''' <summary>
		''' Writes 67 and marks the accessor resolved. Among the flowchart codes, only 62, 63 and 64
		''' are lower.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeFlowchartDocument always resolves to 67.
			Dim shapeResult As Result = IntegerType.Result(67)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeFlowchartDocument"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Example: "msoShapeFlowchartDocument" becomes
	''' "office.msoautoshapetype.msoshapeflowchartdocument".
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapeflowchartdocument"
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
	
End Class

''' <summary>
''' Same zero-argument constant pattern.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeFlowchartExtractResolver
	Inherits AbstractOfficeResolver
	
	''' <summary>
	''' The last resolver in the file is built the same way as the others: one HasResult action and
	''' fixed metadata.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim noparam As New action_noparam(ResolverActionAttributes.HasResult)
		_actions.Add(noparam)
	End Sub
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
		End Sub
		
		''' <summary>
		''' Has0Params decides alone; True lets Execute supply the constant, and False leaves this
		''' reference for no other action of this resolver.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then Return True
			Return False
		End Function
		
		''' <summary>
		''' Resolves to 81, which lies between Collate's 79 and Delay's 84; no other flowchart code
		''' falls in that range.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' msoShapeFlowchartExtract always resolves to 81.
			Dim shapeResult As Result = IntegerType.Result(81)
			accessor.result = shapeResult
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShapeFlowchartExtract"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoAutoShapeTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Example: "msoShapeFlowchartExtract" lowercased after the shared prefix gives
	''' "office.msoautoshapetype.msoshapeflowchartextract".
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoautoshapetype.msoshapeflowchartextract"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	''' <summary>
	''' Returns "constant" like every other resolver here, so all sixteen entries report one and the
	''' same image key.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
End Class
