' Exposes a family of script elements for Office lighting direction, lighting softness and
' material names, each as its own resolver class exported to the composition container as an
' IElementResolver. Two kinds appear. Type resolvers take an Office subject and yield a result
' tagged with a category type id. Constant resolvers take that category type as their subject and
' yield a fixed integer, so a lookup runs from the Office type to a category and then to a number.
' Each resolver registers exactly one nested action_noparam in InitializeMetadata, and that action
' accepts only calls with no parameters.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The Export attribute from System.ComponentModel.Composition publishes this class under the
''' IElementResolver contract, so a container importing that contract discovers it; removing the
''' attribute drops the element from the container even though the class still compiles.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLightingTopLeftResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the single action this resolver offers; the two ResolverActionAttributes flags are
    ''' combined with Or as a bit set, marking the action as public and parameterless.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' action_noparam binds to the class nested inside this resolver, not to the identically
        ' named classes nested in the other resolvers, because name lookup checks the enclosing
        ' type first.
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    ''' <summary>
    ''' Name keeps its mixed case, while the Id below is the same word in lower case after the
    ''' category prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoLightingTopLeft"
        End Get
    End Property
    ''' <summary>
    ''' The constant evaluates to an integer; this id must stay equal to the fourth argument passed
    ''' to the base constructor of the nested action, or the resolver and its action would disagree
    ''' about the result type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' The subject is the lighting-direction category type, which is exactly the ResultTypeIds of
    ''' MsoPresetLightingDirectionResolver further down; that equality is what chains the category
    ''' element to this constant.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetLightingDirectionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can refer to the id without an instance; the value is the category
    ''' resolver's Id, a dot, and the lowercased Name, e.g. "office.msopresetlightingdirection" +
    ''' "." + "msolightingtopleft".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresetlightingdirection.msolightingtopleft"
        End Get
    End Property
    ''' <summary>
    ''' Returns the shared Id, so the instance-level and type-level identifiers cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Every constant resolver shown returns the same "constant" image key, while the two category
    ''' resolvers each return a key named after their own category.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Action that does the actual evaluation; it holds no state of its own, and its result depends
    ''' on nothing passed in beyond the zero-parameter check.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Base arguments are, in order, the action name "noparam", the attribute flags from
            ' InitializeMetadata, the subject type id and the result type id; the last two mirror
            ' SubjectTypeIds and ResultTypeIds of the outer resolver.
            MyBase.New("noparam", attributes, OfficeMsoPresetLightingDirectionType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Accepts the call only when the accessor reports zero parameters; a use such as
            ' msoLightingTopLeft(5) makes Has0Params false, so this action declines. The resolver,
            ' scope and context arguments are not consulted.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Builds the integer result through IntegerType.Result with the literal 1; no input,
            ' scope or context affects the value, so repeated calls give equal results.
            Dim res = IntegerType.Result(1)
            ' The result is stored on the accessor before it is flagged as resolved, so anything
            ' that sees resolved set can read result at once.
            accessor.result = res
            ' Marks the accessor as resolved, the signal that no other action needs to handle this
            ' element.
            accessor.resolved = True
            ' Returns what the accessor now holds rather than the local, so the return value and
            ' the accessor's state come from the same place.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Same shape as msoLightingTopLeftResolver in the same category; only Name, Id and the returned
''' integer differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLightingTopResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' One public, parameterless action, registered the same way as in the other constant
        ' resolvers.
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoLightingTop"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetLightingDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Follows the category prefix plus lowercased Name rule, giving
            ' "office.msopresetlightingdirection.msolightingtop".
            Return "office.msopresetlightingdirection.msolightingtop"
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


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetLightingDirectionType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Zero parameters only; any argument list with entries is rejected here.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns 2; the three direction constants in this group give 1, 2 and 3 for top-left,
            ' top and top-right.
            Dim res = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Third direction constant; it differs from the two above only in Name, Id and the value 3 it
''' returns.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLightingTopRightResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoLightingTopRight"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetLightingDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Keep this string in step with Name when renaming, since it is derived from the
            ' lowercased Name.
            Return "office.msopresetlightingdirection.msolightingtopright"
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


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetLightingDirectionType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns 3, the same integer msoLightingBrightResolver returns; the two cannot be
            ' confused because their SubjectTypeIds name different category types.
            Dim res = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Direction constant whose value is negative, unlike the other direction constants in this group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoPresetLightingDirectionMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with the same Public and Parameterless flags as the other direction
        ' constants.
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPresetLightingDirectionMixed"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetLightingDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id repeats the category word, giving
            ' "office.msopresetlightingdirection.msopresetlightingdirectionmixed".
            Return "office.msopresetlightingdirection.msopresetlightingdirectionmixed"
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


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetLightingDirectionType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Rejects any call with arguments, like the other actions in this group.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns -2, the only negative direction value here and the same number
            ' msoPresetLightingSoftnessMixedResolver returns for its own category.
            Dim res = IntegerType.Result(-2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Category resolver for lighting direction; its subject is the Office type and its result is the
''' direction category type, the subject that the four direction constants above declare.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoPresetLightingDirectionResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with ResolverActionAttributes.None rather than Public Or Parameterless, so
        ' this action carries neither flag even though its CanHandle still requires zero
        ' parameters.
        Dim act = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name starts with a capital letter, unlike the constant names, so a case-sensitive
            ' comparison tells the category name from its members.
            Return "MsoPresetLightingDirection"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Returns the category type id rather than IntegerType.Id; this is the value the
            ' direction constants declare as SubjectTypeIds.
            Return OfficeMsoPresetLightingDirectionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the Office type, placing this element one level above the constants in
            ' the lookup chain.
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This Id is the prefix of every direction constant's Id, so changing it means
            ' changing those four strings to match.
            Return "office.msopresetlightingdirection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' A category-specific image key, unlike the "constant" key the member resolvers share.
            Return "msopresetlightingdirection"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result here are OfficeType.Id and the direction category id, matching
            ' SubjectTypeIds and ResultTypeIds of this resolver.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPresetLightingDirectionType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Same zero-parameter guard as the constants.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' A fresh Result is created per call; only its TypeId is set, so the outcome is a
            ' typed handle for the category rather than a number.
            Dim res = New Result()
            ' Tagging the result with the category id is what makes it a fitting subject for the
            ' direction constants, whose SubjectTypeIds equal this id.
            res.TypeId = OfficeMsoPresetLightingDirectionType.Id
            accessor.result = res
            accessor.resolved = True
            ' Returned after the accessor is marked resolved, as in the constant actions.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' First softness constant; its subject is the softness category type, and the deeper indentation
''' of Inherits has no effect on meaning.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLightingBrightResolver
        Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoLightingBright"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Links this constant to MsoPresetLightingSoftnessResolver, whose ResultTypeIds
            ' returns the same softness category id.
            Return OfficeMsoPresetLightingSoftnessType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Built from the softness category Id plus the lowercased Name.
            Return "office.msopresetlightingsoftness.msolightingbright"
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


        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result arguments mirror SubjectTypeIds (softness category) and
            ' ResultTypeIds (integer) of this resolver.
            MyBase.New("noparam", attributes, OfficeMsoPresetLightingSoftnessType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Zero parameters only.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns 3; within the softness group the values are 1, 2 and 3 for dim, normal and
            ' bright.
            Dim res = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Softness constant returning 1; it differs from msoLightingBrightResolver only in Name, Id and
''' value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLightingDimResolver
        Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoLightingDim"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetLightingSoftnessType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased Name after the softness category prefix.
            Return "office.msopresetlightingsoftness.msolightingdim"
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


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetLightingSoftnessType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Rejects calls that pass arguments.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns 1, the same integer as msoLightingTopLeftResolver and
            ' msoMaterialMatteResolver; each sits under a different subject type, so the shared
            ' number causes no clash.
            Dim res = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Softness constant returning 2, between dim (1) and bright (3).
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLightingNormalResolver
        Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoLightingNormal"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetLightingSoftnessType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Keep in step with Name: "office.msopresetlightingsoftness" + "." +
            ' "msolightingnormal".
            Return "office.msopresetlightingsoftness.msolightingnormal"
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


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetLightingSoftnessType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Same zero-parameter guard.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns the literal 2 through IntegerType.Result.
            Dim res = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Softness constant with a negative value, paired by number with the direction-category constant
''' of the same kind.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoPresetLightingSoftnessMixedResolver
        Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPresetLightingSoftnessMixed"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetLightingSoftnessType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The category word appears twice, once as prefix and once inside the lowercased Name.
            Return "office.msopresetlightingsoftness.msopresetlightingsoftnessmixed"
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


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetLightingSoftnessType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Rejects any argument list.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns -2, the only negative value in the softness group.
            Dim res = IntegerType.Result(-2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Category resolver for softness, built like MsoPresetLightingDirectionResolver with the softness
''' category type in place of the direction one.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoPresetLightingSoftnessResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Flags are None here, matching the direction category resolver and differing from the
        ' constants.
        Dim act = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoPresetLightingSoftness"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The category id returned here is the SubjectTypeIds of the four softness constants
            ' above.
            Return OfficeMsoPresetLightingSoftnessType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix shared by every softness constant Id.
            Return "office.msopresetlightingsoftness"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Category-specific image key rather than "constant".
            Return "msopresetlightingsoftness"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Arguments are OfficeType.Id as subject and the softness category id as result, in
            ' the same order as the outer properties.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPresetLightingSoftnessType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Zero-parameter guard, the same as in the direction category resolver.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' A new Result per call, tagged only with the softness category id so the softness
            ' constants can take it as their subject.
            Dim res = New Result()
            res.TypeId = OfficeMsoPresetLightingSoftnessType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Material constant; its subject is the preset-material category type, and unlike the lighting
''' groups its values are spread out rather than consecutive.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMaterialClearResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        ' Same public, parameterless registration as every other constant resolver.
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoMaterialClear"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Material constants all declare OfficeMsoPresetMaterialType.Id as subject; the chain
            ' to the Office type runs through whatever element yields that id.
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Material prefix plus the lowercased Name.
            Return "office.msopresetmaterial.msomaterialclear"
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


        Public Sub New(attributes As ResolverActionAttributes)
            ' Base arguments use the material category id as subject and the integer type as
            ' result.
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Accepts only zero-parameter calls.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns 13; among the material constants shown the values are 1, 5, 7, 11, 13 and
            ' 14, none repeated.
            Dim res = IntegerType.Result(13)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Material constant returning 11; it differs from its neighbours only in Name, Id and value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMaterialDarkEdgeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoMaterialDarkEdge"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Derived from the lowercased Name after the material prefix.
            Return "office.msopresetmaterial.msomaterialdarkedge"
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


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Zero parameters only.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns the literal 11 through IntegerType.Result.
            Dim res = IntegerType.Result(11)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Material constant returning 14, the largest value in this group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMaterialFlatResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoMaterialFlat"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Material prefix plus "msomaterialflat".
            Return "office.msopresetmaterial.msomaterialflat"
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


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Rejects calls with arguments.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns 14; nothing in scope or context changes it.
            Dim res = IntegerType.Result(14)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Material constant returning 5; the trailing 2 in the name is part of the name and is not used as
''' a value anywhere.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMaterialMatte2Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoMaterialMatte2"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The digit carries into the Id unchanged, giving
            ' "office.msopresetmaterial.msomaterialmatte2".
            Return "office.msopresetmaterial.msomaterialmatte2"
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


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Zero-parameter guard.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns 5, distinct from msoMaterialMatteResolver's 1 despite the similar names.
            Dim res = IntegerType.Result(5)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Material constant returning 1; its Inherits line is indented further than in the other material
''' classes, which has no effect.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMaterialMatteResolver
        Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoMaterialMatte"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Keep in step with Name when renaming.
            Return "office.msopresetmaterial.msomaterialmatte"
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


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Accepts only calls with no arguments.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns 1; this value also appears under the two lighting categories, kept apart by
            ' subject type.
            Dim res = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Last material constant here, returning 7 and built like the other material resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMaterialMetal2Resolver
        Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_noparam(ResolverActionAttributes.Public Or ResolverActionAttributes.Parameterless)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoMaterialMetal2"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Material prefix plus "msomaterialmetal2", the digit included.
            Return "office.msopresetmaterial.msomaterialmetal2"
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


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Same zero-parameter guard as every action in this group.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' Returns 7, which like every value here is hard-coded and ignores scope, context and
            ' accessor contents.
            Dim res = IntegerType.Result(7)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
