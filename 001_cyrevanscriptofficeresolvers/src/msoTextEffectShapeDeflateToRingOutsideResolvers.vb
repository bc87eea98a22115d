' Maps fifteen fixed names of the preset text effect shape type to integer constants, with one
' resolver class per name. Each resolver is exported as an IElementResolver and advertises the
' preset text effect shape type as its subject and the integer type as its result. Each one
' registers a single nested action in InitializeMetadata. When that action is consulted, CanHandle
' accepts the accessor only if it carries no parameters, and Execute writes a fixed IntegerType
' result onto the accessor, marks it resolved and returns it. The classes share no state with each
' other and differ only in their Name, Id and the constant they return.
Imports cyrevan.script.office.attrs
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


#Region "sub resolver classes"

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container importing that contract can find it without the class being named anywhere
''' else. Removing the attribute hides the resolver from such a container. Every class in this file
''' carries the same attribute.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeDeflateResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Holds no state of its own. The only per-instance data this class sets is the action added to
    ''' the inherited _actions list in InitializeMetadata.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Registers exactly one action, built with HasNoParams, so the bare constant with no arguments
    ''' is the only form this resolver offers. Nothing here checks for duplicates, so a second call
    ''' would add a second, identical action to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    ''' <summary>
    ''' Keeps the mixed-case spelling, while Id below is the lower-cased name behind the
    ''' office.msopresettexteffectshape. prefix. If the name changes, both strings must change
    ''' together.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeDeflate"
        End Get
    End Property

    ''' <summary>
    ''' Holds a single id in a string despite the plural property name. It must agree with the
    ''' result id the nested action passes to its base constructor, which is also IntegerType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    ''' <summary>
    ''' Ties the resolver to the preset text effect shape type, the same subject id the nested
    ''' action hands to its base constructor. The constant is therefore offered on that type rather
    ''' than on integers.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so other code can refer to this resolver's id without creating an instance. TypeId
    ''' returns this same value, so the shared and instance views cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapedeflate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Every resolver in this file returns the same key here, constant.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The subject and result ids passed to the base must match SubjectTypeIds and
        ''' ResultTypeIds of the enclosing resolver. The attributes come from the caller, and
        ''' InitializeMetadata passes HasNoParams.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only an accessor with zero parameters, so this action declines any call that
        ''' supplies arguments. With no other action registered, the resolver's actions as a whole
        ''' decline it too. The resolver, scope and context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads no input: resolver, scope and context are ignored, and the accessor serves only as
        ''' the place the answer is stored. Repeated calls therefore give equal results.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Wraps the integer 26 in the integer type's result form, so resolving
            ' msoTextEffectShapeDeflate with no arguments yields 26.
            r = IntegerType.Result(26)
            ' The result is stored before resolved is set to True, so the accessor never shows as
            ' resolved while still holding an earlier result.
            accessor.result = r
            accessor.resolved = True
            ' Returns the value read back from the accessor, which is the object just stored, so
            ' the return value and accessor.result are the same Result.
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeDeflateTopResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' This is the only place this resolver gains an action: one no-parameter entry. Argument forms
    ''' would need a further action added here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name and Id must stay paired: Id is this text lower-cased behind the shared prefix.
            Return "msoTextEffectShapeDeflateTop"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapedeflatetop"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only for zero parameters. Any argument count falls through to False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 30, four more than the plain Deflate resolver. The constants are not in name
            ' order, so a new entry must be given its number explicitly rather than derived from
            ' its neighbours.
            r = IntegerType.Result(30)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeDoubleWave1Resolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Like every resolver here, it adds one HasNoParams action and nothing else, so the list holds
    ''' exactly one action after this runs.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeDoubleWave1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' The dotted, lower-case key that TypeId exposes. It must stay unique across exported
            ' resolvers for lookups by id to tell them apart.
            Return "office.msopresettexteffectshape.msotexteffectshapedoublewave1"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Uses "noparam" as the action's name, the same name every nested action in this file
            ' uses. The names are distinguished only by their enclosing resolver.
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 23. DoubleWave2 below differs from this class only in this number (24) and in
            ' its name and Id.
            r = IntegerType.Result(23)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeDoubleWave2Resolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Fills _actions with its single no-argument action. Without this call the resolver would
    ''' expose no action at all.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeDoubleWave2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' Ends in 2, matching the trailing digit of the Name, so the two DoubleWave resolvers
            ' keep distinct keys.
            Return "office.msopresettexteffectshape.msotexteffectshapedoublewave2"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The test is on the accessor alone, so the same accessor gives the same answer on
            ' every call.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 24, one above DoubleWave1's 23.
            r = IntegerType.Result(24)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeFadeDownResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' A single action with HasNoParams, identical in shape to every other resolver in this file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeFadeDown"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject id is the same preset text effect shape type for all fifteen resolvers.
            ' Only the name and Id set them apart.
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapefadedown"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 36, the largest constant in this file. The four Fade resolvers together cover
            ' 33 to 36.
            r = IntegerType.Result(36)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeFadeLeftResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Adds the lone no-parameter action. The resolver has no other entry point for producing its
    ''' value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeFadeLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' Lower-cased copy of the Name behind the shared prefix. A mismatch between the two
            ' would not be caught here.
            Return "office.msopresettexteffectshape.msotexteffectshapefadeleft"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            ' Reached whenever the accessor carries one or more parameters, so a call such as one
            ' with a single argument is declined.
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 34. Among the Fade group, Right is 33, Left 34, Up 35 and Down 36.
            r = IntegerType.Result(34)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeFadeRightResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Registers one HasNoParams action, exactly as the other resolvers in this file do.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeFadeRight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    ''' <summary>
    ''' Read through TypeId on an instance, or directly as msoTextEffectShapeFadeRightResolver.Id
    ''' without one.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapefaderight"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 33, the smallest of the four Fade constants.
            r = IntegerType.Result(33)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeFadeUpResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Only one action is registered, so CanHandle below is the sole gate for this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeFadeUp"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapefadeup"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 35, one below FadeDown's 36.
            r = IntegerType.Result(35)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeInflateBottomResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Adds the one no-argument action. Inflate and InflateTop follow the same pattern.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeInflateBottom"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' The Bottom suffix keeps this key distinct from the Inflate and InflateTop keys that
            ' share its start.
            Return "office.msopresettexteffectshape.msotexteffectshapeinflatebottom"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 27. The Inflate family uses 25 for Inflate, 27 for Bottom and 29 for Top,
            ' spaced by two.
            r = IntegerType.Result(27)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeInflateResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' A single HasNoParams action, so this resolver offers only the bare constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeInflate"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The same subject id as the nested action's base call. Both must change together if
            ' this resolver moves to another subject type.
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapeinflate"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 25, the lowest value of the three Inflate resolvers.
            r = IntegerType.Result(25)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeInflateTopResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Adds the one action. Nothing here removes or replaces earlier entries in _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeInflateTop"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' Id for the Top variant, distinct from InflateBottom's key only by its suffix.
            Return "office.msopresettexteffectshape.msotexteffectshapeinflatetop"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 29, two above InflateBottom's 27.
            r = IntegerType.Result(29)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeMixedResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The same single no-parameter action as everywhere else. Mixed gets no special handling at
    ''' registration.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    ''' <summary>
    ''' Uses the same subject type as the named shapes, so Mixed is resolved on that type like any
    ''' other member.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapemixed"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields -2, the only negative constant in the file. IntegerType.Result receives it
            ' like any other value, and nothing here treats it specially.
            r = IntegerType.Result(-2)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapePlainTextResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Registers the lone HasNoParams action for this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapePlainText"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' Key for the plain text entry under the shared office.msopresettexteffectshape
            ' prefix.
            Return "office.msopresettexteffectshape.msotexteffectshapeplaintext"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 1, the smallest positive constant in this file.
            r = IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeRingInsideResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' A single no-argument action, as in every resolver above.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeRingInside"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' The Inside suffix separates this key from RingOutside's, and the constants differ by
            ' one.
            Return "office.msopresettexteffectshape.msotexteffectshaperinginside"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 7. RingOutside, which follows, yields 8.
            r = IntegerType.Result(7)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''

<Export(GetType(IElementResolver))> _
Public Class msoTextEffectShapeRingOutsideResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Adds the one no-parameter action for the last resolver in the file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_noparam
        action1 = New action_noparam(ResolverActionAttributes.HasNoParams)
        _actions.Add(action1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectShapeRingOutside"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' Key for the outside ring entry, the final Id defined in this file.
            Return "office.msopresettexteffectshape.msotexteffectshaperingoutside"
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

    ''''''''''''''''''''''''''''''''''''''''''
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same zero-parameter gate as the other actions. Any argument makes it return False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result
            ' Yields 8, one above RingInside's 7.
            r = IntegerType.Result(8)
            accessor.result = r
            ' Setting resolved after the result, as in every Execute here, keeps the accessor
            ' consistent when resolved is read.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

#End Region
