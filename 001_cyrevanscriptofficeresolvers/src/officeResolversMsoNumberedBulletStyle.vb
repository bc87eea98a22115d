' Defines sixteen resolvers, each exported through MEF as an IElementResolver, that expose a named
' constant on the numbered-bullet-style subject type and yield a fixed integer. Each resolver's
' InitializeMetadata adds one nested action_noparam to the inherited _actions list. That action
' accepts a call only when the accessor's Has0Params is true, then writes an IntegerType result
' into the accessor and marks it resolved. The resolver's Name, lowercase Id, type ids and
' "constant" image key describe the entry, while the action holds the value. The classes share no
' state and differ only in their name strings and the integer passed to IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets a MEF container discover this class under the IElementResolver
''' contract; nothing in this file constructs a resolver directly, so composition is the only way it
''' is picked up.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletHindiNumPeriodResolver
	Inherits AbstractOfficeResolver

	''' <summary>
	''' Adds exactly one action to the inherited _actions list, flagged with
	''' ResolverActionAttributes.Constant; no action taking parameters exists, so a call with
	''' arguments finds no action here whose CanHandle accepts it.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       ''' <summary>
       ''' Name keeps the mixed-case spelling while Id below uses the lowercased form; renaming one
       ''' without the other breaks the pairing that every resolver in this file keeps.
       ''' </summary>
       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletHindiNumPeriod"
           End Get
       End Property

       ''' <summary>
       ''' ResultTypeIds and SubjectTypeIds repeat the two type ids the action passes to its base
       ''' constructor, so resolver and action declare the same subject-to-result shape.
       ''' </summary>
       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       ''' <summary>
       ''' Shared so the id can be read without an instance; worked example:
       ''' "office.msonumberedbulletstyle." &amp; "msobullethindinumperiod" yields
       ''' "office.msonumberedbulletstyle.msobullethindinumperiod", which is the common prefix plus
       ''' Name lowercased.
       ''' </summary>
       Public Shared ReadOnly Property Id As String
           Get
               Return "office.msonumberedbulletstyle." & "msobullethindinumperiod"
           End Get
       End Property

       ''' <summary>
       ''' Returning the shared Id keeps the instance TypeId and the static Id identical, so lookups
       ''' by either give the same key.
       ''' </summary>
       Public Overrides ReadOnly Property TypeId As String
           Get
               Return Id
           End Get
       End Property

       ''' <summary>
       ''' The "constant" image key pairs with the Constant attribute given to the action in
       ''' InitializeMetadata.
       ''' </summary>
       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "constant"
           End Get
       End Property

       ''' <summary>
       ''' Nested inside each resolver, so every class gets its own action type even though all of
       ''' them use the action name "noparam"; across the file these nested classes differ only in
       ''' the integer their Execute produces.
       ''' </summary>
       Public Class action_noparam
           Inherits ElementResolverAction

           ''' <summary>
           ''' Passes "noparam" as the action name plus the subject and result type ids, so the
           ''' action declares that it turns a numbered-bullet-style subject into an integer.
           ''' </summary>
           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           ''' <summary>
           ''' Accepts only accessors for which Has0Params is true; resolver, scope and context are
           ''' not consulted, so the decision rests on the parameter count alone.
           ''' </summary>
           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           ''' <summary>
           ''' Uses only the accessor and produces 37 on every call. The result is stored in
           ''' accessor.result before accessor.resolved is set, and the method returns the value
           ''' read back from the accessor, so a caller reading either the return value or the
           ''' accessor sees the same object.
           ''' </summary>
           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               Dim result As common.Result = IntegerType.Result(37)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Same export and shape as the resolver above; only the name strings and the integer 27 differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletKanjiKoreanPeriodResolver
	Inherits AbstractOfficeResolver

	''' <summary>
	''' A single Constant-flagged action is the whole behavior of this resolver; any added action
	''' would need its own CanHandle so it does not overlap the zero-parameter check.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletKanjiKoreanPeriod"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletkanjikoreanperiod"; the
               ' suffix stays the lowercase of Name.
               Return "office.msonumberedbulletstyle." & "msobulletkanjikoreanperiod"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           ''' <summary>
           ''' Returns False whenever Has0Params is false, so supplying any arguments makes this
           ''' action decline rather than ignore them.
           ''' </summary>
           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           ''' <summary>
           ''' Builds IntegerType.Result(27) on every call, writes it into accessor.result and sets
           ''' accessor.resolved before returning it.
           ''' </summary>
           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               Dim result As common.Result = IntegerType.Result(27)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletKanjiKoreanPlain, yielding 26; that is one less than the 27 of the
''' resolver above, but each value is a literal and none is computed from another.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletKanjiKoreanPlainResolver
	Inherits AbstractOfficeResolver

	''' <summary>
	''' Registers the zero-parameter action; _actions is inherited, so the list is owned by the base
	''' class rather than by this resolver.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletKanjiKoreanPlain"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletkanjikoreanplain".
               Return "office.msonumberedbulletstyle." & "msobulletkanjikoreanplain"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           ''' <summary>
           ''' The same zero-parameter test as every action in this file, with the same result for
           ''' the same accessor.
           ''' </summary>
           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 26 on every call; the accessor carries the result and the resolved flag,
               ' and the same result object is returned.
               Dim result As common.Result = IntegerType.Result(26)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletKanjiSimpChinDBPeriod; its action yields 38, the largest value among the
''' sixteen resolvers here.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletKanjiSimpChinDBPeriodResolver
	Inherits AbstractOfficeResolver

	''' <summary>
	''' Constant is the only attribute set used for actions in this file.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletKanjiSimpChinDBPeriod"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletkanjisimpchindbperiod"; the
               ' "DB" of Name becomes "db".
               Return "office.msonumberedbulletstyle." & "msobulletkanjisimpchindbperiod"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           ''' <summary>
           ''' Only the accessor is inspected; the other three arguments are accepted to match the
           ''' overridden signature.
           ''' </summary>
           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 38 on every call; assigning accessor.result before accessor.resolved
               ' means the flag is never true while the result is still unset.
               Dim result As common.Result = IntegerType.Result(38)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletRomanLCParenBoth; its action yields 4, the smallest positive value in this
''' file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletRomanLCParenBothResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletRomanLCParenBoth"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletromanlcparenboth".
               Return "office.msonumberedbulletstyle." & "msobulletromanlcparenboth"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           ''' <summary>
           ''' Zero parameters accepted, anything else declined.
           ''' </summary>
           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 4 on every call and returns the result stored on the accessor.
               Dim result As common.Result = IntegerType.Result(4)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletRomanLCParenRight; its action yields 5.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletRomanLCParenRightResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletRomanLCParenRight"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletromanlcparenright"; Name and
               ' this suffix differ only in case.
               Return "office.msonumberedbulletstyle." & "msobulletromanlcparenright"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 5 on every call; the integer is the only line that distinguishes this
               ' action from its neighbours.
               Dim result As common.Result = IntegerType.Result(5)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletRomanLCPeriod; its action yields 6, so the three RomanLC resolvers give 4,
''' 5 and 6 in file order.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletRomanLCPeriodResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletRomanLCPeriod"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletromanlcperiod".
               Return "office.msonumberedbulletstyle." & "msobulletromanlcperiod"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 6 on every call, stored on the accessor and marked resolved before
               ' return.
               Dim result As common.Result = IntegerType.Result(6)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletRomanUCParenBoth; its action yields 14.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletRomanUCParenBothResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletRomanUCParenBoth"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletromanucparenboth".
               Return "office.msonumberedbulletstyle." & "msobulletromanucparenboth"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 14 on every call; the returned object is the one just assigned to
               ' accessor.result.
               Dim result As common.Result = IntegerType.Result(14)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletRomanUCParenRight; its action yields 15.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletRomanUCParenRightResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletRomanUCParenRight"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletromanucparenright".
               Return "office.msonumberedbulletstyle." & "msobulletromanucparenright"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 15 on every call.
               Dim result As common.Result = IntegerType.Result(15)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletRomanUCPeriod; its action yields 7, which does not continue the 14 and 15
''' of the two RomanUC resolvers above, so no value here can be inferred from its neighbours.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletRomanUCPeriodResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletRomanUCPeriod"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletromanucperiod".
               Return "office.msonumberedbulletstyle." & "msobulletromanucperiod"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 7 on every call.
               Dim result As common.Result = IntegerType.Result(7)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletSimpChinPeriod; its action yields 17.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletSimpChinPeriodResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletSimpChinPeriod"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletsimpchinperiod".
               Return "office.msonumberedbulletstyle." & "msobulletsimpchinperiod"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 17 on every call.
               Dim result As common.Result = IntegerType.Result(17)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletSimpChinPlain; its action yields 16, one below the SimpChinPeriod value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletSimpChinPlainResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletSimpChinPlain"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletsimpchinplain".
               Return "office.msonumberedbulletstyle." & "msobulletsimpchinplain"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 16 on every call.
               Dim result As common.Result = IntegerType.Result(16)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletStyleMixed; its action yields -2, the only negative value in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletStyleMixedResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletStyleMixed"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletstylemixed".
               Return "office.msonumberedbulletstyle." & "msobulletstylemixed"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           ''' <summary>
           ''' Identical acceptance rule to the other actions; the negative result does not change
           ''' when this action applies.
           ''' </summary>
           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Passes -2 to IntegerType.Result unchanged; no range check is applied here, so the
               ' value reaches the accessor exactly as written.
               Dim result As common.Result = IntegerType.Result(-2)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletThaiAlphaParenBoth; its action yields 32.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletThaiAlphaParenBothResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletThaiAlphaParenBoth"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletthaialphaparenboth".
               Return "office.msonumberedbulletstyle." & "msobulletthaialphaparenboth"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 32 on every call.
               Dim result As common.Result = IntegerType.Result(32)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletThaiAlphaParenRight; its action yields 31.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletThaiAlphaParenRightResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletThaiAlphaParenRight"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletthaialphaparenright".
               Return "office.msonumberedbulletstyle." & "msobulletthaialphaparenright"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 31 on every call.
               Dim result As common.Result = IntegerType.Result(31)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class

''' <summary>
''' Resolver for msoBulletThaiAlphaPeriod; its action yields 30, and no two of the sixteen resolvers
''' here produce the same integer.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBulletThaiAlphaPeriodResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           Dim noparam As New action_noparam(ResolverActionAttributes.Constant)
           _actions.Add(noparam)
       End Sub

       Public Overrides ReadOnly Property Name As String
           Get
               Return "msoBulletThaiAlphaPeriod"
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
               Return IntegerType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
               Return OfficeMsoNumberedBulletStyleType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id As String
           Get
               ' Evaluates to "office.msonumberedbulletstyle.msobulletthaialphaperiod".
               Return "office.msonumberedbulletstyle." & "msobulletthaialphaperiod"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId As String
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

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)

           End Sub

           ''' <summary>
           ''' Zero parameters accepted, anything else declined, as in every action above.
           ''' </summary>
           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Produces 30 on every call, sets the accessor's result and resolved flag in that
               ' order, and returns the stored result.
               Dim result As common.Result = IntegerType.Result(30)
               accessor.result = result
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class
End Class
