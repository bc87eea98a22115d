' Exposes a fixed set of named shape-type constants to a script engine, one exported resolver
' class per constant. Each class is exported through MEF under IElementResolver, so a composition
' container can find every class in the file by that contract. Each resolver reports a name, a
' lowercase dotted id, the auto-shape-type type as its subject and integer as its result. When
' InitializeMetadata runs, the resolver adds one nested parameterless action to the inherited
' _actions list. For a matching access, that action's CanHandle accepts only a parameterless use,
' and its Execute writes a fixed integer into the accessor, marks the accessor resolved and
' returns the value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' 十字形
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeCrossResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Adds the single action this resolver offers to the inherited _actions list. The attributes
    ''' value 128 goes to the action's constructor unchanged, and every resolver in this file passes
    ''' that same value, so the resolvers differ only in their names, ids and the integer their
    ''' action returns.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    ''' <summary>
    ''' The name scripts use. Its lowercase form, prefixed with "office.msoautoshapetype.", is what
    ''' the shared Id property spells out, so renaming one without the other makes the two disagree.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeCross"
        End Get
    End Property
    
    ''' <summary>
    ''' Declares that resolving this name yields an integer. The nested action also passes
    ''' IntegerType.Id as its result type, so the two must change together.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    ''' <summary>
    ''' The subject is the auto-shape-type type, which matches the subject id the nested action
    ''' gives its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    ''' <summary>
    ''' Shared, so callers can read the id without an instance. TypeId below simply returns it,
    ''' which keeps the static and instance values identical.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapecross"
        End Get
    End Property
    
    ''' <summary>
    ''' Forwards to the shared Id, so editing the Id string changes both the class-level and the
    ''' instance-level identifier.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    
    ''' <summary>
    ''' Every resolver in this file reports the image key "constant", since each one yields a fixed
    ''' value instead of computing one.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    
    ''' <summary>
    ''' The only action this resolver registers. Because it is nested, each resolver in the file has
    ''' its own distinct action_noparam type holding its own constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the action name "noparam" together with the same subject and result type ids
            ' that the outer resolver reports.
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts an access only when it has no parameters. Resolver, scope and context are never
        ''' consulted, so a use of msoShapeCross with any argument list gets False and is not
        ''' matched by this action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Produces the value without looking at any argument. For a parameterless msoShapeCross
        ''' access, IntegerType.Result(11) is built, stored in accessor.result, the accessor is
        ''' flagged resolved, and the stored result is read back and returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim result = IntegerType.Result(11)
            ' Writing the result onto the accessor, and not only returning it, lets code that
            ' inspects the accessor afterwards see the value. The resolved flag is set only after
            ' result already holds it.
            accessor.result = result
            accessor.resolved = True
            ' Returns what was just stored in accessor.result rather than the local variable, so
            ' the caller and the accessor hold the same value.
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 立方体
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeCubeResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Same single-action setup as the first resolver. Without this Add, the _actions list of this
    ''' resolver would contain nothing for msoShapeCube.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeCube"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercase form of the Name "msoShapeCube" under the shared prefix, kept in step with
            ' that name.
            Return "office.msoautoshapetype.msoshapecube"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Same rule as the other actions here: True only when Has0Params holds, so an msoShapeCube
        ''' access that carries arguments is not matched here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' A parameterless msoShapeCube access resolves to the integer 14. This literal is the
            ' only thing that sets this action's behaviour apart from the other actions in the
            ' file.
            Dim result = IntegerType.Result(14)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 右臂下弯箭头
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeCurvedDownArrowResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Registers one action, built with the file-wide attributes value 128, in the inherited list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeCurvedDownArrow"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The id repeats the name "msoShapeCurvedDownArrow" in lowercase after the
            ' "office.msoautoshapetype." prefix, and TypeId returns it unchanged.
            Return "office.msoautoshapetype.msoshapecurveddownarrow"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Checks parameter count alone. Any access with one or more arguments returns False
        ''' whatever the scope or context.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Traced for a parameterless msoShapeCurvedDownArrow access: CanHandle returns True,
            ' then this line yields IntegerType.Result(48), which is stored on the accessor,
            ' marked resolved and returned.
            Dim result = IntegerType.Result(48)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 曲形下凸带形
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeCurvedDownRibbonResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Adds the nested parameterless action. This resolver's only behaviour comes from that action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeCurvedDownRibbon"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The lowercase dotted id for msoShapeCurvedDownRibbon. Both the shared Id and the
            ' instance TypeId report this string.
            Return "office.msoautoshapetype.msoshapecurveddownribbon"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Has0Params is the sole condition, so the same name used with arguments is declined by
        ''' this action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The fixed value for msoShapeCurvedDownRibbon is 100. It is wrapped by
            ' IntegerType.Result, so the accessor receives that wrapped result and not a bare
            ' Integer.
            Dim result = IntegerType.Result(100)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 曲左箭头
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeCurvedLeftArrowResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' One action, created with attributes 128 like the rest, is appended to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeCurvedLeftArrow"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The id follows the pattern of the other resolvers: the prefix plus the lowercased
            ' Name.
            Return "office.msoautoshapetype.msoshapecurvedleftarrow"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Returns True for a parameterless access only. Every other access falls through to False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' A parameterless msoShapeCurvedLeftArrow access resolves to 46. Note that the
            ' neighbouring curved-arrow resolvers return 45, 47 and 48, so each constant must be
            ' checked individually and not inferred from its neighbours.
            Dim result = IntegerType.Result(46)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 曲右箭头
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeCurvedRightArrowResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Registers this resolver's single parameterless action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeCurvedRightArrow"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercase dotted id matching the Name "msoShapeCurvedRightArrow".
            Return "office.msoautoshapetype.msoshapecurvedrightarrow"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' The resolver, scope and context arguments are ignored. Only the absence of parameters
        ''' decides the match.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Yields 45 for msoShapeCurvedRightArrow, then records it on the accessor and sets
            ' resolved before returning it.
            Dim result = IntegerType.Result(45)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 曲上箭头
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeCurvedUpArrowResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Same registration as the other resolvers: a single action carrying attributes 128.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeCurvedUpArrow"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' Id in the shared lowercase dotted form, returned unchanged by TypeId.
            Return "office.msoautoshapetype.msoshapecurveduparrow"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Matches only the parameterless form of msoShapeCurvedUpArrow. A call with arguments
        ''' returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The fixed result is 47. The accessor receives it, is marked resolved, and the same
            ' value is returned.
            Dim result = IntegerType.Result(47)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 曲形上凸带形
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeCurvedUpRibbonResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Adds the nested parameterless action to the inherited _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeCurvedUpRibbon"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased Name under the common prefix. Any change to the Name needs the same
            ' change here.
            Return "office.msoautoshapetype.msoshapecurvedupribbon"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only accesses with zero parameters, using no other input.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' For msoShapeCurvedUpRibbon the value is 99, one below the 100 used by the
            ' down-ribbon resolver. The two literals are independent, so changing one does not
            ' change the other.
            Dim result = IntegerType.Result(99)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 十边形
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeDecagonResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Registers one parameterless action with the shared attributes value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeDecagon"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' Id in the shared dotted form. Name, Id and TypeId all describe the same constant.
            Return "office.msoautoshapetype.msoshapedecagon"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' True only when the access has no parameters. Any argument list yields False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' A parameterless msoShapeDecagon access resolves to 144. The value is stored on the
            ' accessor, flagged resolved and returned.
            Dim result = IntegerType.Result(144)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 斜纹
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeDiagonalStripeResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Adds the single nested action, built with attributes 128.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeDiagonalStripe"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercase dotted id for msoShapeDiagonalStripe, returned by both Id and TypeId.
            Return "office.msoautoshapetype.msoshapediagonalstripe"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' The parameter count is the only test applied. Scope and context play no part.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Returns IntegerType.Result(141) for msoShapeDiagonalStripe, after writing it to
            ' accessor.result and setting resolved.
            Dim result = IntegerType.Result(141)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 菱形
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeDiamondResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' One parameterless action is registered, exactly as in the other resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeDiamond"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The id repeats the name in lowercase after the prefix.
            Return "office.msoautoshapetype.msoshapediamond"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Declines any access that carries parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' msoShapeDiamond yields 4, the smallest constant in this file. Like every other
            ' action here, it ignores all inputs except through CanHandle's parameter check.
            Dim result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 十二边形
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeDodecagonResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Registers this resolver's single action in _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeDodecagon"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased dotted id, kept in step with the Name "msoShapeDodecagon".
            Return "office.msoautoshapetype.msoshapedodecagon"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' True only for a parameterless access. Arguments of any kind cause False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The fixed result is 146. The accessor is updated and flagged resolved before the
            ' value is returned.
            Dim result = IntegerType.Result(146)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 圆环
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeDonutResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Adds the nested parameterless action with attributes 128.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeDonut"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' Id built from the prefix and the lowercase Name "msoShapeDonut".
            Return "office.msoautoshapetype.msoshapedonut"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Only Has0Params is consulted to decide a match.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' A parameterless msoShapeDonut access resolves to 18, stored on the accessor and
            ' returned.
            Dim result = IntegerType.Result(18)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 双大括号
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeDoubleBraceResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Registers one action, as every resolver in the file does.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeDoubleBrace"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The shared dotted id for msoShapeDoubleBrace, also returned by TypeId.
            Return "office.msoautoshapetype.msoshapedoublebrace"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Rejects any access with parameters. The other arguments are ignored.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Yields 27 for msoShapeDoubleBrace. The next resolver returns 26, so these adjacent
            ' literals must not be swapped.
            Dim result = IntegerType.Result(27)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 双方括号
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeDoubleBracketResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Adds the single parameterless action to the inherited list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeDoubleBracket"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercase dotted id matching the Name "msoShapeDoubleBracket".
            Return "office.msoautoshapetype.msoshapedoublebracket"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' True only when the access has zero parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The fixed result for msoShapeDoubleBracket is 26. It is written to the accessor,
            ' flagged resolved and returned.
            Dim result = IntegerType.Result(26)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class

''' <summary>
''' 双波
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeDoubleWaveResolver
    Inherits AbstractOfficeResolver
    
    ''' <summary>
    ''' Registers the one nested action for the last resolver in the file, again with attributes
    ''' 128.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_noparam(128)
        _actions.Add(action_0)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeDoubleWave"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The id follows the same prefix-plus-lowercase-name pattern, and TypeId returns it.
            Return "office.msoautoshapetype.msoshapedoublewave"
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
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Same rule as the other actions: parameterless accesses only, with scope and context
        ''' unused.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' A parameterless msoShapeDoubleWave access resolves to 104. The accessor stores it,
            ' is marked resolved, and the stored value is returned to the caller.
            Dim result = IntegerType.Result(104)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class
