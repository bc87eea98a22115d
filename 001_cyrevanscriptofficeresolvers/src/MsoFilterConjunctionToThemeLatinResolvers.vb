' Makes Office enumeration types and their named members reachable as script elements through
' MEF-exported resolvers. Four resolvers take the Office subject and produce a value tagged with
' an enumeration type's id. The others take that enumeration type as their subject and each
' produce one fixed integer. Each resolver describes itself through Name, TypeId, SubjectTypeIds,
' ResultTypeIds and ImageKeys. In InitializeMetadata it adds one nested action_noparam to the
' inherited _actions collection. That action accepts only a parameterless access, and its Execute
' stores the outcome on the ElementAccessor, flags it resolved and returns it. For example,
' MsoFlipCmd taken from the Office subject gives a Result whose TypeId matches the subject of
' msoFlipVertical, and that member then yields 1.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF exports this class as IElementResolver, so a composition container discovers it together
''' with every other resolver in this file. This one maps the Or member of the filter-conjunction
''' type to a fixed integer.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFilterConjunctionOrResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the single action this resolver owns. Every member resolver in this file passes
    ''' ConstantMask. The four resolvers that yield an enumeration type pass Default instead.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantMask)
        ' _actions comes from the base resolver. Without this Add, this resolver has no action
        ' whose CanHandle could accept an access.
        _actions.Add(action_noparam)

    End Sub

    ''' <summary>
    ''' Name keeps the mixed casing of the member, while Id is a separate all-lower-case dotted
    ''' string. Renaming the member means editing both.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFilterConjunctionOr"
        End Get
    End Property

    ''' <summary>
    ''' Must agree with the fourth argument passed to the action's base constructor
    ''' (IntegerType.Id). Otherwise the declared result type and the produced one differ.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the filter-conjunction type. That is the TypeId set on the Result built by
    ''' MsoFilterConjunctionResolver, so this member applies to that value rather than to the Office
    ''' subject directly.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFilterConjunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance. TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted form places this member under office.msofilterconjunction, the Id of
            ' MsoFilterConjunctionResolver.
            Return "office.msofilterconjunction.msofilterconjunctionor"
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the shared Id so instance and shared lookups can never disagree.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' "constant" is the image key used by every member resolver here. The type resolvers use their
    ''' own lower-case type name instead.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The one action of this resolver: it claims parameterless accesses and answers with a fixed
    ''' integer.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' After the attributes come the action name "noparam", the subject type id and the
            ' result type id. They mirror SubjectTypeIds and ResultTypeIds above, so change both
            ' sides together.
            MyBase.New("noparam", attributes, OfficeMsoFilterConjunctionType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' The resolver, scope and context arguments are not consulted; only the accessor's
        ''' parameter count decides.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any access that carries one or more arguments falls through to False, so this action
            ' declines it.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The outcome depends on nothing passed in. Every call builds a fresh IntegerType result
        ''' from the same constant.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value is always 1. Accessing msoFilterConjunctionOr with no arguments resolves
            ' to IntegerType.Result(1).
            Dim outcome = IntegerType.Result(1)
            ' The result is stored on the accessor before it is flagged resolved, and the same
            ' object is also returned. Callers can read it from either place.
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported resolver for the filter-conjunction type itself, reached from the Office subject.
''' The Result it produces is the subject that msoFilterConjunctionOrResolver expects.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoFilterConjunctionResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Uses Default attributes, not the ConstantMask passed by the member resolvers, because
        ' this resolver yields a type-tagged Result rather than a constant integer.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoFilterConjunction"
        End Get
    End Property

    ''' <summary>
    ''' The result type is the enumeration type, not IntegerType. This is what lets member resolvers
    ''' whose subject is that type apply to the value produced here.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoFilterConjunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' OfficeType.Id as the subject places this resolver directly on the Office subject, one level
    ''' above the member resolvers.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This id is the prefix of every member id under this type, e.g.
            ' office.msofilterconjunction.msofilterconjunctionor.
            Return "office.msofilterconjunction"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The image key is the lower-case type name rather than "constant", which separates type
    ''' entries from member entries.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msofilterconjunction"
        End Get
    End Property

    ''' <summary>
    ''' The single action for the type resolver; it accepts only parameterless access, like the
    ''' member actions.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeType.Id and result OfficeMsoFilterConjunctionType.Id are the same pair
            ' as SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoFilterConjunctionType.Id)

        End Sub

        ''' <summary>
        ''' The decision rests solely on Has0Params; the other three arguments play no part.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Builds a new Result. Only its TypeId is set here, so the outcome carries the enumeration
        ''' type and no other data from this code.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim outcome = New Result()
            ' This TypeId equals the SubjectTypeIds of msoFilterConjunctionOrResolver, which is
            ' how that member becomes applicable to this result.
            outcome.TypeId = OfficeMsoFilterConjunctionType.Id
            ' Same hand-off as the member actions: the accessor keeps the result, is flagged
            ' resolved, and the result is returned.
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported resolver for the flip-command type, built the same way as
''' MsoFilterConjunctionResolver. msoFlipHorizontalResolver and msoFlipVerticalResolver take the
''' Result it produces as their subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoFlipCmdResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Default attributes mark this as a type resolver in the same way as the other three type
        ' resolvers in this file.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoFlipCmd"
        End Get
    End Property

    ''' <summary>
    ''' Produces the flip-command type, which the two flip member resolvers declare as their
    ''' subject.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoFlipCmdType.Id
        End Get
    End Property

    ''' <summary>
    ''' Reached from the Office subject, like every type resolver here.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Parent id of office.msoflipcmd.msofliphorizontal and
            ' office.msoflipcmd.msoflipvertical.
            Return "office.msoflipcmd"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Type-specific image key, as for the other type resolvers.
            Return "msoflipcmd"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments stay in step with SubjectTypeIds (OfficeType.Id) and ResultTypeIds
            ' (OfficeMsoFlipCmdType.Id).
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoFlipCmdType.Id)

        End Sub

        ''' <summary>
        ''' Only a parameterless access is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Builds a Result tagged with the flip-command type.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim outcome = New Result()
            ' The flip member resolvers declare this TypeId as their subject.
            outcome.TypeId = OfficeMsoFlipCmdType.Id
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported member resolver placed under the flip-command type. It yields the integer 0.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFlipHorizontalResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' ConstantMask, as for every member resolver in this file.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantMask)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFlipHorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the flip-command type, so this member applies to the Result made by
    ''' MsoFlipCmdResolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFlipCmdType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id places this member under office.msoflipcmd.
            Return "office.msoflipcmd.msofliphorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Shared "constant" image key for member entries.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the flip-command type and the result is an integer, matching the
            ' properties above.
            MyBase.New("noparam", attributes, OfficeMsoFlipCmdType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Declines any access that carries arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The outcome is fixed; none of the arguments is consulted.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 0. Zero is a legitimate value here, so code that asks whether resolution
            ' happened should test accessor.resolved rather than whether the result is non-zero.
            Dim outcome = IntegerType.Result(0)
            ' The result is stored, then flagged resolved, then returned.
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported member resolver under the flip-command type, the sibling of
''' msoFlipHorizontalResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFlipVerticalResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' ConstantMask, matching the other member resolvers.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantMask)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFlipVertical"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as msoFlipHorizontal, so both members apply to the same flip-command
            ' value.
            Return OfficeMsoFlipCmdType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Sibling id of office.msoflipcmd.msofliphorizontal under the same parent.
            Return "office.msoflipcmd.msoflipvertical"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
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
            ' The subject and result pair matches SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoFlipCmdType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Parameterless access only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 1, so the two flip members stay distinct (horizontal 0, vertical 1).
            Dim outcome = IntegerType.Result(1)
            ' The accessor receives the result before being marked resolved.
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported resolver for the font-language-index type, reached from the Office subject.
''' msoThemeLatin, msoThemeComplexScript and msoThemeEastAsian take the Result it produces as their
''' subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoFontLanguageIndexResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Default attributes, as for the other type resolvers.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoFontLanguageIndex"
        End Get
    End Property

    ''' <summary>
    ''' Produces the font-language-index type, the subject of the three theme member resolvers.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoFontLanguageIndexType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Parent id of the three office.msofontlanguageindex.* member ids.
            Return "office.msofontlanguageindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Type-specific image key rather than "constant".
            Return "msofontlanguageindex"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments mirror SubjectTypeIds and ResultTypeIds of this resolver.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoFontLanguageIndexType.Id)

        End Sub

        ''' <summary>
        ''' Accepts only an access without parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' New Result carrying only the type id set below.
            Dim outcome = New Result()
            ' This TypeId matches the subject declared by msoThemeLatinResolver,
            ' msoThemeComplexScriptResolver and msoThemeEastAsianResolver.
            outcome.TypeId = OfficeMsoFontLanguageIndexType.Id
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported member resolver under the font-language-index type. It yields the integer 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoThemeComplexScriptResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' ConstantMask marks this as one of the member resolvers.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantMask)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeComplexScript"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Applies to the Result produced by MsoFontLanguageIndexResolver.
            Return OfficeMsoFontLanguageIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id sits under office.msofontlanguageindex.
            Return "office.msofontlanguageindex.msothemecomplexscript"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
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
            ' The integer result and font-language-index subject match the properties above.
            MyBase.New("noparam", attributes, OfficeMsoFontLanguageIndexType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' An access with arguments is declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 2. Under this type the members give Latin 1, complex script 2 and east Asian
            ' 3, with no value repeated.
            Dim outcome = IntegerType.Result(2)
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported member resolver under the font-language-index type. It yields the integer 3.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoThemeEastAsianResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' ConstantMask, as for the sibling theme members.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantMask)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeEastAsian"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as the other two theme members.
            Return OfficeMsoFontLanguageIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Sibling of the other office.msofontlanguageindex.* ids.
            Return "office.msofontlanguageindex.msothemeeastasian"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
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
            ' Subject and result ids mirror SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoFontLanguageIndexType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Only parameterless access is handled.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 3, the highest of the three values under this type.
            Dim outcome = IntegerType.Result(3)
            ' The result is stored and flagged resolved, then returned unchanged.
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported member resolver under the font-language-index type. It yields the integer 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoThemeLatinResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' ConstantMask registration, identical in form to its siblings.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantMask)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeLatin"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares the font-language-index subject with msoThemeComplexScript and
            ' msoThemeEastAsian.
            Return OfficeMsoFontLanguageIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Third member id under office.msofontlanguageindex.
            Return "office.msofontlanguageindex.msothemelatin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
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
            ' Arguments match the resolver's declared subject and result types.
            MyBase.New("noparam", attributes, OfficeMsoFontLanguageIndexType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Has0Params is the only condition checked.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 1. The same number is produced by msoFlipVertical and others, but those
            ' members are reached on different subject types and ids.
            Dim outcome = IntegerType.Result(1)
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported member resolver under the gradient-color-type type. It yields the only negative
''' constant in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoGradientColorMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' ConstantMask, like every member resolver.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantMask)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoGradientColorMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Applies to the Result produced by MsoGradientColorTypeResolver.
            Return OfficeMsoGradientColorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Member id under office.msogradientcolortype.
            Return "office.msogradientcolortype.msogradientcolormixed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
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
            ' Subject is the gradient-color type and result is an integer, matching the properties
            ' above.
            MyBase.New("noparam", attributes, OfficeMsoGradientColorTypeType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Declines access that carries arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields -2, passed to IntegerType.Result as is. Under this type the five members give
            ' -2, 1, 2, 3 and 4, none repeated.
            Dim outcome = IntegerType.Result(-2)
            ' Stored on the accessor, flagged resolved, then returned.
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported resolver for the gradient-color type itself, reached from the Office subject. Five
''' member resolvers in this file take the Result it produces as their subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoGradientColorTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Default attributes, as for the other type resolvers.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoGradientColorType"
        End Get
    End Property

    ''' <summary>
    ''' Yields the gradient-color type, the subject declared by the five gradient-color members.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoGradientColorTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Parent id of the five office.msogradientcolortype.* ids.
            Return "office.msogradientcolortype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Type-specific image key.
            Return "msogradientcolortype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keep these ids in step with SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoGradientColorTypeType.Id)

        End Sub

        ''' <summary>
        ''' Parameterless access only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A new Result whose only field set here is TypeId.
            Dim outcome = New Result()
            ' Matches the subject of msoGradientColorMixed, MultiColor, OneColor, PresetColors and
            ' TwoColors.
            outcome.TypeId = OfficeMsoGradientColorTypeType.Id
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported member resolver under the gradient-color type. It yields the integer 4.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoGradientMultiColorResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' ConstantMask member registration.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantMask)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoGradientMultiColor"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares the gradient-color subject with its four siblings.
            Return OfficeMsoGradientColorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Member id under office.msogradientcolortype.
            Return "office.msogradientcolortype.msogradientmulticolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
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
            ' Subject and result ids agree with the properties above.
            MyBase.New("noparam", attributes, OfficeMsoGradientColorTypeType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Accesses with arguments are declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 4, the largest value under the gradient-color type.
            Dim outcome = IntegerType.Result(4)
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported member resolver under the gradient-color type. It yields the integer 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoGradientOneColorResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' ConstantMask, as for every member resolver.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantMask)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoGradientOneColor"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Applies to the gradient-color Result.
            Return OfficeMsoGradientColorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Member id under office.msogradientcolortype.
            Return "office.msogradientcolortype.msogradientonecolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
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
            ' Arguments mirror SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoGradientColorTypeType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Parameterless access only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 1. With TwoColors 2 and PresetColors 3, the gradient-color members that yield
            ' positive values run 1 to 4 without gaps.
            Dim outcome = IntegerType.Result(1)
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported member resolver under the gradient-color type. It yields the integer 3.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoGradientPresetColorsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' ConstantMask registration.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantMask)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoGradientPresetColors"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as the other gradient-color members.
            Return OfficeMsoGradientColorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Member id under office.msogradientcolortype.
            Return "office.msogradientcolortype.msogradientpresetcolors"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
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
            ' Subject and result pair matches the properties above.
            MyBase.New("noparam", attributes, OfficeMsoGradientColorTypeType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Declines any access that has parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 3. The value must stay distinct from its siblings' values (-2, 1, 2, 4) if
            ' the members are to remain distinguishable by value.
            Dim outcome = IntegerType.Result(3)
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported member resolver under the gradient-color type. It yields the integer 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoGradientTwoColorsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' ConstantMask, like its siblings.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantMask)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoGradientTwoColors"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Applies to the gradient-color Result.
            Return OfficeMsoGradientColorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Last of the five member ids under office.msogradientcolortype.
            Return "office.msogradientcolortype.msogradienttwocolors"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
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
            ' Arguments stay in step with SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoGradientColorTypeType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Parameterless access only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 2, between OneColor (1) and PresetColors (3).
            Dim outcome = IntegerType.Result(2)
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' MEF-exported member resolver whose subject is the gradient-style type rather than the
''' gradient-color type. It yields the integer 4.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoGradientDiagonalDownResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' ConstantMask, as for the other member resolvers.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantMask)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoGradientDiagonalDown"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is OfficeMsoGradientStyleType.Id, so this member applies to values of
            ' the gradient-style type, not to the gradient-color Result.
            Return OfficeMsoGradientStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id sits under office.msogradientstyle.
            Return "office.msogradientstyle.msogradientdiagonaldown"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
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
            ' The gradient-style subject and integer result match the properties above.
            MyBase.New("noparam", attributes, OfficeMsoGradientStyleType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' An access with arguments is declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 4, the same number as msoGradientMultiColor. The two are told apart by their
            ' subject types and Ids, not by value.
            Dim outcome = IntegerType.Result(4)
            ' Result is stored, flagged resolved and returned, as in every action here.
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
