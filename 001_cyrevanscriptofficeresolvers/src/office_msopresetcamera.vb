Imports cyrevan.script.common

#Region "office_msopresetcamera"
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraObliqueTopResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Exposes the Office preset camera msoCameraObliqueTop to scripts as a constant. MEF
    ''' supplies this class wherever IElementResolver parts are imported because of the Export
    ''' attribute above it. Without that attribute the constant disappears from scripts.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' _actions belongs to AbstractOfficeResolver. This override adds exactly one entry to it:
        ' the zero-argument action defined further down, flagged with
        ' ResolverActionAttributes.Constant.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    ''' <summary>
    ''' This is the spelling scripts use. Id below is this name lowercased after the
    ''' "office.msopresetcamera." prefix, so a rename has to change both.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            ' The same literal comes back on every read, with its mixed case kept. Id holds the
            ' lowercased form as a separate literal, and nothing in this class derives one from
            ' the other.
            Return "msoCameraObliqueTop"
        End Get
    End Property

    ''' <summary>
    ''' Must agree with the result type given to the action constructor; both are
    ''' IntegerType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Ties the constant to the preset camera type, matching the subject id given to the action
    ''' constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can name this resolver by msoCameraObliqueTopResolver.Id without
    ''' creating one. For example, "msoCameraObliqueTop" gives
    ''' "office.msopresetcamera.msocameraobliquetop".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresetcamera.msocameraobliquetop"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance key and the class-level key cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' "constant" goes with the Constant attribute the action is created with; keep the two
    ''' together.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver has its own nested action_noparam. The unqualified New action_noparam in
    ''' InitializeMetadata binds to the nested class of the enclosing resolver. If this class
    ''' were moved out or shared, every constant would return the same number.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        ''' <summary>
        ''' A new action object is built on each call. InitializeMetadata makes one per resolver
        ''' instance, so two instances of this resolver hold two separate actions with identical
        ''' settings.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' "noparam" names the action. The subject and result ids passed here repeat
            ' SubjectTypeIds and ResultTypeIds, and the two pairs must stay equal.
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only accessor is read here. The resolver, scope and context parameters are accepted to
        ''' fit the ElementResolverAction signature and have no effect on the answer.
        ''' </summary>
        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' Only a reference with no arguments matches. A use with one or more arguments
            ' returns False, so this action is not chosen for it.
            If accessor.Has0Params Then Return True
            ' The If and this line together give the same answer as returning accessor.Has0Params
            ' directly. If accessor is Nothing, the Has0Params read above throws
            ' NullReferenceException before either Return runs.
            Return False
        End Function

        ''' <summary>
        ''' The resolver, scope and context arguments are ignored. The value is fixed, so every
        ''' call gives the same Result.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 41 must be the value Office uses for msoCameraObliqueTop, because scripts pass
            ' it straight to Office. The values do not follow file order: 41 here is followed
            ' by 42 and then 19, so check each one separately.
            Dim constantResult As Result = _
                IntegerType.Result(41)
            ' The result is stored on the accessor before resolved is set. That way the
            ' accessor is never marked resolved while it still holds an older result.
            accessor.result = constantResult
            ' Execute does not test Has0Params itself, so the argument check exists only in
            ' CanHandle. Called directly with an accessor that has arguments, it still stores 41
            ' and marks the accessor resolved.
            accessor.resolved = True
            ' Hands back the Result object now held by the accessor, not a bare integer.
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraObliqueTopRightResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraObliqueTopRight. It has the same layout as
    ''' msoCameraObliqueTopResolver, with its own nested action_noparam holding the number.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The unqualified name binds to this class's own nested action_noparam, which returns 42.
        ' It does not bind to msoCameraObliqueTopResolver.action_noparam, which returns 41.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    ''' <summary>
    ''' This name differs from msoCameraObliqueTop only by the trailing Right. Apart from Name, Id
    ''' and the number in Execute, the two classes have the same code.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCameraObliqueTopRight"
        End Get
    End Property

    ''' <summary>
    ''' Integer result, as in each of the fifteen preset camera resolvers in this region. All of
    ''' them return IntegerType.Id here.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' All fifteen resolvers in this region return OfficeMsoPresetCameraType.Id as their subject,
    ''' so the subject alone does not tell them apart; Name and Id do.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Name lowercased after the prefix: "msoCameraObliqueTopRight" gives this key.
            Return "office.msopresetcamera.msocameraobliquetopright"
        End Get
    End Property

    ''' <summary>
    ''' Code holding an instance reads TypeId. Code that knows the class reads the Shared Id. Both
    ''' give "office.msopresetcamera.msocameraobliquetopright".
    ''' </summary>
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

    ''' <summary>
    ''' Its full name is msoCameraObliqueTopRightResolver.action_noparam. Code outside this class
    ''' must qualify it that way to reach this action rather than another resolver's nested class of
    ''' the same name.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These four arguments are the same in every nested action in this region. Only the
            ' integer inside Execute differs from one resolver to the next.
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only an accessor with no parameters. The other three arguments are never read,
        ''' so the answer depends on the accessor alone.
        ''' </summary>
        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' As in the other resolvers, Execute relies on CanHandle for the argument check and does
        ''' not repeat it.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 42 is one above msoCameraObliqueTop's 41. In every left/right pair shown, the
            ' left value comes first and the right value is one higher.
            Dim constantResult As Result = _
                IntegerType.Result(42)
            ' Any Result already in accessor.result is replaced, not combined, so after this line
            ' the accessor holds the IntegerType Result for 42.
            accessor.result = constantResult
            accessor.resolved = True
            ' The caller gets back the same object that now sits in accessor.result, so reading
            ' either one after the call gives the Result for 42.
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraOrthographicFrontResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraOrthographicFront. It has the same layout as the other preset camera
    ''' resolvers, and its number lives in its own nested action_noparam.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers this resolver's own nested action, the one whose Execute returns 19.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This is the only orthographic name in this region. The other fourteen names are
            ' oblique or perspective presets.
            Return "msoCameraOrthographicFront"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Name lowercased after the prefix: "msoCameraOrthographicFront" becomes
            ' "msocameraorthographicfront", giving this key.
            Return "office.msopresetcamera.msocameraorthographicfront"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the Shared Id, so this instance's key is
            ' "office.msopresetcamera.msocameraorthographicfront".
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' This is a separate copy of the nested action, holding 19. Editing it changes only
    ''' msoCameraOrthographicFront and no other constant.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' An accessor whose Has0Params is False is refused here, whatever it references. The
            ' resolver, scope and context arguments are not consulted.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Builds the Result for 19, stores it on the accessor, sets resolved and returns the
        ''' stored Result, in the same three steps as every resolver here.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 19 is the lowest value in this region and sits well apart from the perspective
            ' presets, which run from 48 to 60.
            Dim constantResult As Result = _
                IntegerType.Result(19)
            accessor.result = constantResult
            accessor.resolved = True
            ' Returns accessor.result, which at this point holds the IntegerType Result built from
            ' 19 two lines above.
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraPerspectiveAboveLeftFacingResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraPerspectiveAboveLeftFacing, laid out like the other preset camera
    ''' resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers the nested action that returns 53, using the same Constant attribute as the
        ' other resolvers.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Three names in this region begin with "msoCameraPerspectiveAbove": this one, the
            ' plain Above and AboveRightFacing. A rename should be checked against the other two
            ' Names and Ids.
            Return "msoCameraPerspectiveAboveLeftFacing"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Key derivation: "msoCameraPerspectiveAboveLeftFacing" lowercased gives
            ' "msocameraperspectiveaboveleftfacing", and the "office.msopresetcamera." prefix is
            ' put in front.
            Return "office.msopresetcamera.msocameraperspectiveaboveleftfacing"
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

    ''' <summary>
    ''' Nested action for msoCameraPerspectiveAboveLeftFacingResolver. The unqualified New in
    ''' InitializeMetadata above reaches this class, not a same-named class in any other resolver.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' True only for a zero-parameter accessor. That matches the single noparam action this
            ' resolver registers.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Stores and returns the Result for 53. The accessor's earlier result, if any, is
        ''' overwritten.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 53 pairs with msoCameraPerspectiveAboveRightFacing at 54. A change to one should
            ' be checked against the other.
            Dim constantResult As Result = _
                IntegerType.Result(53)
            ' After these three lines, accessor.result holds the Result for 53, accessor.resolved
            ' is True, and the same Result is the return value.
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraPerspectiveAboveResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraPerspectiveAbove, laid out like the other preset camera resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' One action, built from this class's nested action_noparam, which returns 51.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This name is a prefix of two others, msoCameraPerspectiveAboveLeftFacing and
            ' msoCameraPerspectiveAboveRightFacing. Each of the three has its own class, Id and
            ' number: 51, 53 and 54.
            Return "msoCameraPerspectiveAbove"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "msoCameraPerspectiveAbove" lowercased after the prefix gives this key. It is also
            ' the leading part of the AboveLeftFacing and AboveRightFacing keys.
            Return "office.msopresetcamera.msocameraperspectiveabove"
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

    ''' <summary>
    ''' This class's own copy of the action, holding 51. Its full name is
    ''' msoCameraPerspectiveAboveResolver.action_noparam.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' Only the accessor's Has0Params decides acceptance. A use with arguments gets False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Same steps as every resolver here, with 51 as the number: build the Result, store it,
        ''' mark resolved, return the stored Result.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 51 sits one below msoCameraPerspectiveBelow at 52, not next to the facing
            ' variants at 53 and 54.
            Dim constantResult As Result = _
                IntegerType.Result(51)
            ' Writing result before resolved means a True resolved flag on this accessor points at
            ' the Result for 51.
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraPerspectiveAboveRightFacingResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraPerspectiveAboveRightFacing, laid out like the other preset camera
    ''' resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers the nested action that returns 54.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This name is the mirror of msoCameraPerspectiveAboveLeftFacing. The two classes
            ' differ only in Name, Id and the number, 54 against 53.
            Return "msoCameraPerspectiveAboveRightFacing"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "msoCameraPerspectiveAboveRightFacing" lowercased after the prefix gives
            ' "office.msopresetcamera.msocameraperspectiveaboverightfacing".
            Return "office.msopresetcamera.msocameraperspectiveaboverightfacing"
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

    ''' <summary>
    ''' Nested action holding 54. Changing it does not affect the AboveLeftFacing resolver, which
    ''' has its own copy.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' Refuses any accessor with parameters. The other three arguments are ignored.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Writes the Result for 54 into the accessor and hands that same object back.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 54 is one above msoCameraPerspectiveAboveLeftFacing's 53.
            Dim constantResult As Result = _
                IntegerType.Result(54)
            ' Replaces whatever accessor.result held before, then flags the accessor resolved with
            ' 54 in place.
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraPerspectiveBelowResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraPerspectiveBelow, laid out like the other preset camera resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' One action per resolver instance, built from this class's nested action_noparam, which
        ' returns 52.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This name pairs with msoCameraPerspectiveAbove. Below's number, 52, is the higher of
            ' the two.
            Return "msoCameraPerspectiveBelow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "msoCameraPerspectiveBelow" lowercased after the prefix gives this key.
            Return "office.msopresetcamera.msocameraperspectivebelow"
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

    ''' <summary>
    ''' Nested action holding 52, reached by the unqualified New in this class's InitializeMetadata.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' Zero parameters gives True and anything else gives False. The resolver, scope and
            ' context arguments have no effect.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Stores 52 as an IntegerType Result on the accessor and returns that stored object.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 52 is one above msoCameraPerspectiveAbove's 51.
            Dim constantResult As Result = _
                IntegerType.Result(52)
            ' After this line, accessor.result holds the Result for 52. The resolved flag is set
            ' only on the next line.
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraPerspectiveContrastingLeftFacingResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraPerspectiveContrastingLeftFacing, laid out like the other preset
    ''' camera resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers the nested action that returns 55.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This is the first of three left/right-facing pairs in this region that use
            ' consecutive numbers: Contrasting at 55/56, Heroic at 57/58 and HeroicExtreme at
            ' 59/60.
            Return "msoCameraPerspectiveContrastingLeftFacing"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This is the longest key here; it is still just the name lowercased after the
            ' prefix.
            Return "office.msopresetcamera.msocameraperspectivecontrastingleftfacing"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These arguments match SubjectTypeIds and ResultTypeIds above: the preset camera
            ' subject and an integer result.
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' Accepts only a zero-parameter accessor, like every other resolver in this region.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Builds the Result for 55, stores it, marks the accessor resolved and returns it.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 55 pairs with msoCameraPerspectiveContrastingRightFacing at 56.
            Dim constantResult As Result = _
                IntegerType.Result(55)
            ' Any earlier result on the accessor is replaced by the Result for 55 before resolved
            ' is set.
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraPerspectiveContrastingRightFacingResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraPerspectiveContrastingRightFacing, laid out like the other preset
    ''' camera resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers this class's nested action, whose Execute returns 56.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This name mirrors msoCameraPerspectiveContrastingLeftFacing and differs from it only
            ' in the facing word.
            Return "msoCameraPerspectiveContrastingRightFacing"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "msoCameraPerspectiveContrastingRightFacing" lowercased after the prefix gives this
            ' key. It is the same length as the left-facing key.
            Return "office.msopresetcamera.msocameraperspectivecontrastingrightfacing"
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

    ''' <summary>
    ''' Its own nested action, holding 56. Its full name is
    ''' msoCameraPerspectiveContrastingRightFacingResolver.action_noparam.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' True only when the accessor reports zero parameters.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Same three steps as the other resolvers, with 56 as the stored value.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 56 is one above the left-facing 55.
            Dim constantResult As Result = _
                IntegerType.Result(56)
            ' After these lines, accessor.result is the Result for 56 and accessor.resolved is
            ' True.
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraPerspectiveFrontResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraPerspectiveFront, laid out like the other preset camera resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers the nested action that returns 48.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Among the perspective names in this region, msoCameraPerspectiveFront and
            ' msoCameraPerspectiveLeft are the only two without Above, Below or a Facing suffix.
            ' They hold 48 and 49.
            Return "msoCameraPerspectiveFront"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "msoCameraPerspectiveFront" lowercased after the prefix gives this key. Compare
            ' "office.msopresetcamera.msocameraorthographicfront", a different resolver with 19.
            Return "office.msopresetcamera.msocameraperspectivefront"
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

    ''' <summary>
    ''' Nested action holding 48. Changing it affects msoCameraPerspectiveFront only.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' A zero-parameter accessor is accepted and any other is refused. The result depends
            ' on nothing else.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Stores and returns the Result for 48, replacing any earlier result on the accessor.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 48 is one below msoCameraPerspectiveLeft at 49. Among the perspective presets
            ' shown, it is the lowest value.
            Dim constantResult As Result = _
                IntegerType.Result(48)
            ' result is written first, then resolved, then the stored Result for 48 is returned.
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraPerspectiveHeroicExtremeLeftFacingResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraPerspectiveHeroicExtremeLeftFacing, laid out like the other preset
    ''' camera resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers the nested action that returns 59.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This is the longest Name in this region. It differs from
            ' msoCameraPerspectiveHeroicLeftFacing only by the word Extreme, so the two are easy
            ' to mix up when editing.
            Return "msoCameraPerspectiveHeroicExtremeLeftFacing"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "msoCameraPerspectiveHeroicExtremeLeftFacing" lowercased after the prefix gives this
            ' key.
            Return "office.msopresetcamera.msocameraperspectiveheroicextremeleftfacing"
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

    ''' <summary>
    ''' Its own copy of the action, holding 59. The plain heroic left-facing resolver has a separate
    ''' copy holding 57.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' Only zero-parameter accessors pass. The resolver, scope and context arguments are
            ' unused.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Builds the Result for 59, stores it on the accessor, marks it resolved and returns it.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 59 pairs with msoCameraPerspectiveHeroicExtremeRightFacing at 60. The extreme
            ' pair sits above the plain heroic pair at 57 and 58, not before it.
            Dim constantResult As Result = _
                IntegerType.Result(59)
            ' Any result already on the accessor is overwritten with the Result for 59.
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraPerspectiveHeroicExtremeRightFacingResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraPerspectiveHeroicExtremeRightFacing, laid out like the other preset
    ''' camera resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers the nested action that returns 60.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This name mirrors msoCameraPerspectiveHeroicExtremeLeftFacing. Only Name, Id and the
            ' number, 60 against 59, differ.
            Return "msoCameraPerspectiveHeroicExtremeRightFacing"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "msoCameraPerspectiveHeroicExtremeRightFacing" lowercased after the prefix gives
            ' this key.
            Return "office.msopresetcamera.msocameraperspectiveheroicextremerightfacing"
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

    ''' <summary>
    ''' Nested action holding 60, reached by the unqualified New in this class's InitializeMetadata.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' True for a zero-parameter accessor and False otherwise.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Same three steps as the other resolvers, with 60 as the value.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 60 is one above the extreme left-facing 59 and is the highest value in this
            ' region.
            Dim constantResult As Result = _
                IntegerType.Result(60)
            ' accessor.result receives the Result for 60, and then resolved is set on the next
            ' line.
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraPerspectiveHeroicLeftFacingResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraPerspectiveHeroicLeftFacing, laid out like the other preset camera
    ''' resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers the nested action that returns 57.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This is the non-extreme heroic left-facing name. The Extreme variant is a separate
            ' resolver with 59.
            Return "msoCameraPerspectiveHeroicLeftFacing"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "msoCameraPerspectiveHeroicLeftFacing" lowercased after the prefix gives this key.
            Return "office.msopresetcamera.msocameraperspectiveheroicleftfacing"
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

    ''' <summary>
    ''' Nested action holding 57. Its full name is
    ''' msoCameraPerspectiveHeroicLeftFacingResolver.action_noparam.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' Accepts zero-parameter accessors only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Stores and returns the Result for 57. The resolver, scope and context arguments are not
        ''' read.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 57 pairs with msoCameraPerspectiveHeroicRightFacing at 58.
            Dim constantResult As Result = _
                IntegerType.Result(57)
            ' Replaces any earlier result on the accessor with the Result for 57 before marking it
            ' resolved.
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraPerspectiveHeroicRightFacingResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraPerspectiveHeroicRightFacing, laid out like the other preset camera
    ''' resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers the nested action that returns 58.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This name mirrors msoCameraPerspectiveHeroicLeftFacing. Only Name, Id and the number
            ' differ.
            Return "msoCameraPerspectiveHeroicRightFacing"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "msoCameraPerspectiveHeroicRightFacing" lowercased after the prefix gives this key.
            Return "office.msopresetcamera.msocameraperspectiveheroicrightfacing"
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

    ''' <summary>
    ''' Nested action holding 58. Editing it leaves the HeroicLeftFacing and
    ''' HeroicExtremeRightFacing resolvers unchanged.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' Only a zero-parameter accessor is accepted.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Builds the Result for 58, stores it, sets resolved and returns the stored object.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 58 is one above the heroic left-facing 57.
            Dim constantResult As Result = _
                IntegerType.Result(58)
            ' After this line, accessor.result holds the Result for 58.
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'''<summary>office msopresetcamera</summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCameraPerspectiveLeftResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant msoCameraPerspectiveLeft, laid out like the other preset camera resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers the nested action that returns 49.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This is the last resolver in this region. The classes are ordered by class name, so
            ' msoCameraPerspectiveLeftResolver follows the Heroic ones, even though its 49 is
            ' lower than theirs.
            Return "msoCameraPerspectiveLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Name lowercased after the prefix: "msoCameraPerspectiveLeft" gives this key.
            Return "office.msopresetcamera.msocameraperspectiveleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the Shared Id, "office.msopresetcamera.msocameraperspectiveleft", so the
            ' instance and class keys match.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested action holding 49. No two resolvers in this region return the same number, so a
    ''' changed value should be checked against the other fourteen.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) _
                As Boolean
            ' A zero-parameter accessor is accepted and any other is refused.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Same three steps as every resolver here, with 49 as the value.
        ''' </summary>
        Public Overrides Function Execute( _
                ByVal resolver As IElementResolver, _
                ByVal scope As Scope, _
                ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object
            ' 49 is one above msoCameraPerspectiveFront's 48.
            Dim constantResult As Result = _
                IntegerType.Result(49)
            ' accessor.result is replaced by the Result for 49, then resolved is set.
            accessor.result = constantResult
            accessor.resolved = True
            ' Hands back the object now stored on the accessor, the Result for 49, rather than the
            ' bare integer.
            Return accessor.result
        End Function
    End Class
End Class
#End Region
