' Defines script element resolvers, each exported through MEF as an IElementResolver, for two
' groups under the office subject: MsoAnimationType and MsoAppLanguageID. A group resolver accepts
' the office subject and returns a Result that carries only a type id, such as
' OfficeMsoAnimationTypeType.Id. Each member resolver declares that same id as its subject and
' returns a fixed integer, so msoAnimationLookUpLeft yields IntegerType.Result(110). Each
' InitializeMetadata here adds one parameterless action, and that action accepts an access only
' when it has zero parameters. Execute writes its value to accessor.result, sets accessor.resolved
' and returns the same object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports cyrevan.script.office.types

''' <summary>
''' office.msoanimationtype
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoAnimationLookUpLeftResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Handles a member access written with no arguments. Each resolver in this file declares its
    ''' own nested action_noparam, so the name repeats but every one is a distinct type.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            ' The last two arguments are the same ids this resolver reports as SubjectTypeIds and
            ' ResultTypeIds; if one place changes and the other does not, the action and its
            ' resolver disagree about what they accept and produce.
            MyBase.New("noparam", attributes,  office.OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The If wrapper only returns Has0Params unchanged. An access with any argument, such
            ' as msoAnimationLookUpLeft(1), is refused, and since this is the only action added in
            ' InitializeMetadata this resolver has nothing else to offer for it.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 110 ignores resolver, scope, context and subject entirely, which matches
            ' the Constant attribute the action is registered with.
            Dim r = IntegerType.Result(110)

            ' The value goes onto the accessor as well as being returned, so a caller holding the
            ' accessor sees the result without using the return value.
            accessor.result = r
            ' Setting resolved after result means that when the flag reads True the value is
            ' already stored on the accessor.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Fills _actions for this resolver; the single action added here is its only way of producing
    ''' a value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' Constant, unlike the None used by the group resolvers, marks an action whose output is
        ' the same literal on every call.
        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        ' Added first and only, so it is both the default and the sole action of this resolver.
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The name as written in script, with its casing kept; the last segment of Id is this
            ' name in lower case.
            Return "msoAnimationLookUpLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The member value is a plain integer, so the result type is IntegerType.Id rather
            ' than the group's own type id.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the group type, so this member applies to what
            ' MsoAnimationTypeResolver produces, not to the office subject directly.
            Return office.OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Built as the group id office.msoanimationtype, a dot, and the lowercased Name:
            ' msoAnimationLookUpLeft becomes office.msoanimationtype.msoanimationlookupleft.
            Return "office.msoanimationtype.msoanimationlookupleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returns the shared Id so the type-level and instance-level identifiers can never
            ' drift apart.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Every member resolver in this file returns constant here; the group resolvers return
            ' their own lowercase id segment instead.
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' office.msoanimationtype
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoAnimationLookUpResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,  office.OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same zero-parameter test as the other members; msoAnimationLookUp() with arguments
            ' is refused.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Same shape as msoAnimationLookUpLeftResolver, differing only in the literal 109,
            ' Name and Id; a new member is added by copying a class and changing those three
            ' together.
            Dim r = IntegerType.Result(109)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        ' Registered as Constant because Execute always returns 109.
        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationLookUp"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name appended to office.msoanimationtype; a mismatch here would separate
            ' the identifier from the script name.
            Return "office.msoanimationtype.msoanimationlookup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' office.msoanimationtype
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoAnimationLookUpRightResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,  office.OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Refuses any access that carries parameters, as every action in this file does.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed literal 111 for msoAnimationLookUpRight; only this number, Name and Id set the
            ' class apart from its neighbours.
            Dim r = IntegerType.Result(111)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationLookUpRight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' msoAnimationLookUpRight lowercased gives the final segment msoanimationlookupright.
            Return "office.msoanimationtype.msoanimationlookupright"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' office.msoanimationtype
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoAnimationPrintingResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,  office.OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only the zero-parameter form of msoAnimationPrinting.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 18, and the value does not depend on where in the script the access appears.
            Dim r = IntegerType.Result(18)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationPrinting"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id follows the group id plus lowercased Name pattern:
            ' office.msoanimationtype.msoanimationprinting.
            Return "office.msoanimationtype.msoanimationprinting"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' office.msoanimationtype
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoAnimationRestPoseResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,  office.OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses only; a call with arguments is not handled by this resolver.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 5 for msoAnimationRestPose; Result wraps the literal as an integer value.
            Dim r = IntegerType.Result(5)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        ' Constant because the output is the literal 5 on every call.
        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationRestPose"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Final segment msoanimationrestpose is the lowercased Name, kept in step with it.
            Return "office.msoanimationtype.msoanimationrestpose"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' office.msoanimationtype
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoAnimationSavingResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,  office.OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only the bare form msoAnimationSaving with no arguments.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Literal 112; the numbers in this file are not in class order, so each value has to
            ' be read from its own Execute.
            Dim r = IntegerType.Result(112)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationSaving"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Group id office.msoanimationtype extended by the lowercased Name msoanimationsaving.
            Return "office.msoanimationtype.msoanimationsaving"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' office.msoanimationtype
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoAnimationSearchingResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,  office.OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Parameterless access only, as for every other member of the group.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 13 for msoAnimationSearching.
            Dim r = IntegerType.Result(13)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationSearching"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' office.msoanimationtype plus msoanimationsearching, the lowercased Name.
            Return "office.msoanimationtype.msoanimationsearching"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' office.msoanimationtype
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoAnimationSendingMailResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,  office.OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter test; msoAnimationSendingMail with arguments is not matched.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 25; only this literal, Name and Id differ from the other member resolvers.
            Dim r = IntegerType.Result(25)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationSendingMail"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name msoanimationsendingmail appended to the group id.
            Return "office.msoanimationtype.msoanimationsendingmail"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' office.msoanimationtype
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoAnimationThinkingResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,  office.OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts the no-argument form of msoAnimationThinking only.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns the fixed literal 24.
            Dim r = IntegerType.Result(24)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationThinking"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Follows the same dotted pattern: office.msoanimationtype.msoanimationthinking.
            Return "office.msoanimationtype.msoanimationthinking"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' office
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoAnimationTypeResolver
    Inherits AbstractOfficeResolver


    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result differ from the member actions: this action takes OfficeType.Id
            ' and produces OfficeMsoAnimationTypeType.Id.
            MyBase.New("noparam", attributes,  office.OfficeType.Id, office.OfficeMsoAnimationTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the bare MsoAnimationType access is handled; arguments make the action refuse
            ' it.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A new, empty Result is made on each call, and only its TypeId is set below; no
            ' integer value is attached.
            Dim r = New Result

            ' The TypeId is the same id every member resolver lists in SubjectTypeIds, which is
            ' what links office.MsoAnimationType to a following member such as
            ' msoAnimationThinking.
            r.TypeId = office.OfficeMsoAnimationTypeType.Id

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        ' Registered with None rather than Constant, since the result is a type marker and not a
        ' literal value.
        Dim a1 = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoAnimationType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Refers to OfficeMsoAnimationTypeType without the office prefix, through the
            ' cyrevan.script.office.types import, unlike the qualified references elsewhere in the
            ' class.
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Two segments only; each member Id of this group starts with this string followed by
            ' a dot.
            Return "office.msoanimationtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses the group's own lowercase key rather than constant, so the group and its
            ' members carry different image keys.
            Return "msoanimationtype"
        End Get
    End Property
End Class
''' <summary>
''' office.msoanimationtype
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoAnimationWorkingAtSomethingResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,  office.OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only the zero-parameter form of msoAnimationWorkingAtSomething.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 23.
            Dim r = IntegerType.Result(23)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationWorkingAtSomething"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Group id plus the lowercased Name msoanimationworkingatsomething.
            Return "office.msoanimationtype.msoanimationworkingatsomething"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' office.msoanimationtype
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoAnimationWritingNotingSomethingResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,  office.OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Parameterless access only.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 22 for msoAnimationWritingNotingSomething.
            Dim r = IntegerType.Result(22)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationWritingNotingSomething"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Segment msoanimationwritingnotingsomething, spelled as Name is spelled, lowercased.
            Return "office.msoanimationtype.msoanimationwritingnotingsomething"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' office
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoAppLanguageIDResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            ' Takes the office subject and produces OfficeMsoAppLanguageIDType.Id, the subject
            ' type of the msoLanguageID member resolvers below.
            MyBase.New("noparam", attributes,  office.OfficeType.Id, office.OfficeMsoAppLanguageIDType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' As in the other group resolver, only TypeId is filled in, so the result stands for
            ' the type and not for a number.
            Dim r = New Result

            r.TypeId = office.OfficeMsoAppLanguageIDType.Id

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        ' None, matching the other group resolver; the members of this group use Constant.
        Dim a1 = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoAppLanguageID"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoAppLanguageIDType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Parent id for this group: office.msoapplanguageid, which the member Ids extend with
            ' a dot and their lowercased Name.
            Return "office.msoapplanguageid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Group image key, distinct from the constant key used by the members.
            Return "msoapplanguageid"
        End Get
    End Property
End Class
''' <summary>
''' office.msoapplanguageid
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDExeModeResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject is OfficeMsoAppLanguageIDType.Id, so this member applies after
            ' MsoAppLanguageID rather than after MsoAnimationType.
            MyBase.New("noparam", attributes,  office.OfficeMsoAppLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 4 for msoLanguageIDExeMode.
            Dim r = IntegerType.Result(4)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDExeMode"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAppLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' office.msoapplanguageid plus the lowercased Name msolanguageidexemode.
            Return "office.msoapplanguageid.msolanguageidexemode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' office.msoapplanguageid
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDHelpResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,  office.OfficeMsoAppLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter form only, as with every other member resolver.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 3 for msoLanguageIDHelp.
            Dim r = IntegerType.Result(3)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDHelp"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAppLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' office.msoapplanguageid followed by msolanguageidhelp.
            Return "office.msoapplanguageid.msolanguageidhelp"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' office.msoapplanguageid
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDInstallResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction 

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,  office.OfficeMsoAppLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The bare msoLanguageIDInstall access is accepted; any argument makes the action
            ' decline it.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 1 for msoLanguageIDInstall.
            Dim r = IntegerType.Result(1)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a1 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a1) ' default action

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDInstall"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return office.OfficeMsoAppLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name msolanguageidinstall appended to the group id
            ' office.msoapplanguageid.
            Return "office.msoapplanguageid.msolanguageidinstall"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Same constant key as every other member resolver in this file.
            Return "constant"
        End Get
    End Property
End Class
