Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Constant resolver for msoBevelAngle. Like every class in this file, it answers a bare reference
''' on OfficeMsoBevelTypeType with a fixed whole number typed IntegerType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBevelAngleResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' InitializeMetadata gives this resolver its only action. It builds one action_noparam with
    ''' the UseCacheByParams attribute and appends it to the inherited _actions collection, so the
    ''' zero-argument form is the only form this resolver declares.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Execute reads no input and always returns the same number, so reusing a result keyed on
        ' the empty parameter list cannot change what a script sees.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        ' The local variable has the same name as the nested class. In the New clause that name is
        ' read as the type, so each resolver creates its own nested action_noparam and not one
        ' belonging to another resolver in this file.
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Name is the identifier that the constant is known by, here "msoBevelAngle". The shared Id
    ''' below is derived from it, so renaming one without the other leaves them out of step.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBevelAngle"
        End Get
    End Property

    ''' <summary>
    ''' ResultTypeIds, the result id passed to the action's base constructor, and the
    ''' IntegerType.Result call in Execute all name IntegerType. The declared result type therefore
    ''' matches the Result object actually produced.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Every resolver in this file returns OfficeMsoBevelTypeType.Id here, so all nine constants
    ''' share a single subject id and differ only in Name, Id and the number they produce.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBevelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is "office.msobeveltype." followed by the lowercased Name. Keep the two in
            ' step when renaming a constant.
            Return "office.msobeveltype.msobevelangle"
        End Get
    End Property
    ''' <summary>
    ''' TypeId forwards to the shared Id instead of repeating the literal. Code that has only the
    ''' class and code that has an instance read the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' ImageKeys returns "constant" in each of the nine resolvers here, matching resolvers whose
    ''' action computes nothing and returns a fixed number.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' The nested action is where the value lives. The enclosing resolver carries the name and the
    ''' type ids, while the action pairs a zero-argument check with the fixed Result.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids must match SubjectTypeIds and ResultTypeIds of the
            ' enclosing resolver. A mismatch leaves the action declaring different types from its
            ' resolver.
            MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' CanHandle ignores resolver, scope and context. The decision rests only on whether the
        ''' accessor carries zero arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a reference with zero arguments is handled. Any argument makes CanHandle return
            ' False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute has no argument check of its own. The zero-argument rule is applied only through
        ''' CanHandle, and Execute reads none of the parameters it receives except the accessor it
        ''' writes to.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The values in this file are not contiguous (1, 3, 5, 6, 8, 9, 10, 12, 13). They
            ' cannot be derived from class order or a counter, and each literal must equal
            ' Office's value for its name.
            Dim res As Result = IntegerType.Result(6) ' msoBevelAngle
            ' The result is stored on the accessor and resolved is set before it is returned. The
            ' returned object is that same Result.
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Constant resolver for msoBevelArtDeco.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBevelArtDecoResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same setup as the other resolvers: one action_noparam with UseCacheByParams, added to
    ''' _actions. A resolver with no action added here would have nothing to run for
    ''' msoBevelArtDeco.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Lowercasing "msoBevelArtDeco" gives "msobevelartdeco", which is exactly the part of Id after
    ''' "office.msobeveltype.". Change both together.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBevelArtDeco"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBevelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobeveltype.msobevelartdeco"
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
    ''' This is msoBevelArtDecoResolver.action_noparam, a separate type from the classes of the same
    ''' name nested in the other resolvers. Editing it does not affect them.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The action name "noparam" and both type ids are the same in all nine actions here.
            ' Only the enclosing class and the number in Execute tell them apart.
            MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' This has the same effect as returning accessor.Has0Params directly. A reference to
        ''' msoBevelArtDeco written with any argument is not accepted by this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' ArtDeco is 13, the highest value in this file.
            Dim res As Result = IntegerType.Result(13) ' msoBevelArtDeco
            ' Both accessor fields are written before returning. A caller that sees resolved as
            ' True finds result holding the Result built from 13.
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Constant resolver for msoBevelCircle.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBevelCircleResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' "msoBevelCircle" lowercased is "msobevelcircle", the suffix of Id. The prefix
    ''' "office.msobeveltype." is the same for every resolver here.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBevelCircle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBevelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobeveltype.msobevelcircle"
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
    ''' Like every action in this file, this one is built once per resolver in InitializeMetadata
    ''' and carries no state of its own beyond what its base constructor receives.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Among the nine values here, 3 is the second lowest, after None (1). No resolver in this
        ''' file produces 2.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Circle is 3, the same integer as msoBaselineAlignCenter. The value is typed
            ' IntegerType, not the bevel type, so nothing in it tells the two apart.
            Dim res As Result = IntegerType.Result(3) ' msoBevelCircle
            ' The accessor is the only object Execute changes. Scope and context are passed in but
            ' left unread.
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Constant resolver for msoBevelConvex.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBevelConvexResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' "msoBevelConvex" lowercased gives "msobevelconvex", matching the tail of Id. A mismatch
    ''' would give TypeId a different spelling from Name.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBevelConvex"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBevelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobeveltype.msobevelconvex"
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
    ''' Nested action for Convex. Its constructor, CanHandle and the body of Execute apart from the
    ''' literal are identical to those of the other eight actions.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' When copying this class for another bevel style, Name, Id and this literal must all
        ''' change together. Leaving any one unchanged makes two resolvers share a name, an id or a
        ''' value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Convex is 8, between Angle (6) and CoolSlant (9).
            Dim res As Result = IntegerType.Result(8) ' msoBevelConvex
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Constant resolver for msoBevelCoolSlant.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBevelCoolSlantResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' "msoBevelCoolSlant" lowercased gives "msobevelcoolslant", the suffix of Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBevelCoolSlant"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBevelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobeveltype.msobevelcoolslant"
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
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' CanHandle returns False for any call with one or more arguments, so a CoolSlant
        ''' reference written with arguments gets no result from this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Each call builds a fresh Result from the literal 9. Nothing here depends on earlier
        ''' calls.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' CoolSlant is 9, immediately after Convex (8).
            Dim res As Result = IntegerType.Result(9) ' msoBevelCoolSlant
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Constant resolver for msoBevelCross.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBevelCrossResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' "msoBevelCross" lowercased gives "msobevelcross", the part of Id after the shared prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBevelCross"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBevelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobeveltype.msobevelcross"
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
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' No resolver in this file produces 4 or 7, the gaps on either side of Cross (5) and Angle
        ''' (6). The numbers are not positions in a list.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Cross is 5, one below Angle (6).
            Dim res As Result = IntegerType.Result(5) ' msoBevelCross
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Constant resolver for msoBevelDivot.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBevelDivotResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' "msoBevelDivot" lowercased gives "msobeveldivot", the suffix of Id.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBevelDivot"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBevelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobeveltype.msobeveldivot"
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
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Only the zero-argument case is handled, so Divot with an argument falls outside this
        ''' action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Divot is 10. HardEdge follows at 12, not 11.
            Dim res As Result = IntegerType.Result(10) ' msoBevelDivot
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Constant resolver for msoBevelHardEdge.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBevelHardEdgeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' "msoBevelHardEdge" lowercased gives "msobevelhardedge", the suffix of Id.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBevelHardEdge"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBevelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobeveltype.msobevelhardedge"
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
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' HardEdge and ArtDeco (13) are the top two values here. Divot (10) is the next value
        ''' below them.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' HardEdge is 12, one below ArtDeco (13).
            Dim res As Result = IntegerType.Result(12) ' msoBevelHardEdge
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Constant resolver for msoBevelNone. It sits under the same bevel type group and follows the same
''' pattern as the other styles.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBevelNoneResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' As in each resolver here, the one action is registered with UseCacheByParams. Because it
    ''' takes no parameters, every call presents the same empty parameter list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' "msoBevelNone" lowercased gives "msobevelnone", the suffix of Id.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBevelNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBevelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobeveltype.msobevelnone"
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
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBevelTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Returns True only when the accessor carries zero arguments. Every other call returns
        ''' False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' 1 is the lowest value any resolver in this file produces.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' msoBevelNone is 1, not 0. A test for zero or False will not detect the absence of a
            ' bevel, so compare against this value.
            Dim res As Result = IntegerType.Result(1) ' msoBevelNone
            ' Execute writes result and then resolved, as every action here does. The object
            ' returned below is the same Result(1) just stored.
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class
