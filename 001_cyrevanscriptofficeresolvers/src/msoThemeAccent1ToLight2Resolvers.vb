' Publishes a set of fixed-value script members and one type accessor through MEF; each class is
' exported as an IElementResolver, so composition collects them without any explicit registration.
' Each resolver owns one nested action_noparam, which InitializeMetadata adds to the inherited
' _actions list. When a member is resolved, CanHandle admits only accesses that pass no
' parameters. Execute then writes a Result into the accessor, marks the accessor resolved and
' returns that Result. Three integer constants take OfficeMsoThemeColorIndexType as their subject
' and twelve take OfficeMsoThemeColorSchemeIndexType. MsoThemeColorSchemeIndexResolver sits on
' OfficeType and yields a Result whose TypeId is the subject those twelve declare.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "msoThemeColorMixed"

''' <summary>
''' The Export attribute is what makes this class visible to MEF composition as an IElementResolver;
''' without it the resolver is never collected. Its subject is OfficeMsoThemeColorIndexType, like
''' msoThemeColorText1 and msoThemeColorText2, rather than the scheme-index type used by the later
''' constants. Its value, -2, is the only negative one in the file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeColorMixedResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds the single action this resolver has. It is flagged Cacheable because Execute yields -2
    ''' on every call and reads nothing from scope, context or accessor parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Returned verbatim. Its lowercased form is the last segment of Id, so renaming only
            ' one of the two makes them disagree.
            Return "msoThemeColorMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Must agree with the fourth constructor argument of action_noparam and with the
            ' IntegerType.Result built in Execute. All three name the integer type.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Must match the third argument passed to MyBase.New in action_noparam, which also
            ' names OfficeMsoThemeColorIndexType.
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Dotted id made of a color-index prefix and the lowercased Name. TypeId returns this
            ' same shared value, so the static and instance ids cannot drift apart.
            Return "office.msothemecolorindex.msothemecolormixed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Every fixed-value resolver in the file returns "constant" here. Only
            ' MsoThemeColorSchemeIndexResolver returns a different key.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested so that the unqualified action_noparam in InitializeMetadata binds to this class.
    ''' Every resolver here declares its own class of the same name, and these never clash because
    ''' each is scoped to its outer class.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments in order: the action name "noparam", the caller's attributes, the subject
            ' type id and the result type id. The last two mirror the outer SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The If/Else reduces to returning accessor.Has0Params. For example, msoThemeColorMixed
        ''' with no arguments is accepted, while any access carrying parameters is refused and so
        ''' never reaches Execute.
        ''' </summary>
        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Wraps -2 as an integer Result, stores it on the accessor and sets resolved before
        ''' returning it. A caller can read the value from the return value or from accessor.result,
        ''' because both hold the same object. After the call, accessor.resolved is True.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(-2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeColorText1"

''' <summary>
''' Second constant on OfficeMsoThemeColorIndexType. It differs from msoThemeColorMixedResolver only
''' in Name, Id and the integer 13 that its action produces.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeColorText1Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Cacheable, like every fixed-value resolver here, because the action always produces 13.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorText1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Shares the "office.msothemecolorindex." prefix with the other two color-index
            ' constants. The last segment is the lowercased Name.
            Return "office.msothemecolorindex.msothemecolortext1"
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
    ''' This class is separate from the action_noparam of the other resolvers even though they share
    ''' a name. Editing this one changes only msoThemeColorText1.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids passed here repeat the outer SubjectTypeIds and
            ' ResultTypeIds. If one side changes, the other must change with it.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Parameterless accesses only. An access with one or more parameters gets False, so this
        ''' action does not claim it.
        ''' </summary>
        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Produces 13. For example, a parameterless access of msoThemeColorText1 leaves
        ''' accessor.result holding the integer Result 13 and accessor.resolved True.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(13)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeColorText2"

''' <summary>
''' Third and last color-index constant in the file. It follows the same pattern with the value 15.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeColorText2Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One Cacheable action, because the value 15 never varies between calls.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorText2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased Name under the color-index prefix, the same scheme as the Ids of
            ' msoThemeColorMixed and msoThemeColorText1.
            Return "office.msothemecolorindex.msothemecolortext2"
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
    ''' Nested action for msoThemeColorText2. Its constructor and CanHandle are identical to those
    ''' of its siblings; only the value in Execute differs.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True exactly when accessor.Has0Params holds. No other property of the accessor is
        ''' inspected.
        ''' </summary>
        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Sets the integer 15 as the accessor's result, flags it resolved and returns it. Nothing
        ''' in scope or context is consulted.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(15)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeAccent1"

''' <summary>
''' First of the twelve constants whose subject is OfficeMsoThemeColorSchemeIndexType, the type
''' produced by MsoThemeColorSchemeIndexResolver. The six accent resolvers yield 5 through 10 in
''' numeric order, Accent1 through Accent6.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeAccent1Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Cacheable because Execute always returns 5.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeAccent1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Scheme-index subject, matching the third argument of the nested action's
            ' constructor. This pairing differs from the three color-index constants above.
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Extends MsoThemeColorSchemeIndexResolver.Id, "office.msothemecolorschemeindex", with
            ' a dot and the lowercased Name.
            Return "office.msothemecolorschemeindex.msothemeaccent1"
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
            ' The subject is OfficeMsoThemeColorSchemeIndexType and the result is IntegerType, the
            ' same pair as the outer SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorSchemeIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only a parameterless access is handled.
        ''' </summary>
        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Produces 5, the lowest accent value. Accent2 through Accent6 continue at 6, 7, 8, 9 and
        ''' 10.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(5)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeAccent2"

''' <summary>
''' Accent constant with value 6, one above msoThemeAccent1.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeAccent2Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One Cacheable action, because 6 is fixed.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeAccent2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Scheme-index prefix plus "msothemeaccent2", the lowercased Name.
            Return "office.msothemecolorschemeindex.msothemeaccent2"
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
    ''' Own nested action_noparam. Its body matches the Accent1 action except for the integer in
    ''' Execute.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids mirror the outer properties. Changing only one of them would
            ' leave the resolver and its action describing different types.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorSchemeIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Yields the integer Result 6, stores it on the accessor, sets resolved and returns it.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(6)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeAccent3"

''' <summary>
''' Accent constant with value 7.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeAccent3Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Cacheable, since the value 7 is fixed.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeAccent3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased Name under the scheme-index prefix.
            Return "office.msothemecolorschemeindex.msothemeaccent3"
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
    ''' The action class for msoThemeAccent3, scoped to this resolver.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoThemeColorSchemeIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the access only when accessor.Has0Params is True.
        ''' </summary>
        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Produces 7. A parameterless access leaves accessor.result equal to this integer Result
        ''' and accessor.resolved True.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(7)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeAccent4"

''' <summary>
''' Accent constant with value 8.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeAccent4Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Single Cacheable action for the fixed value 8.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeAccent4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Scheme-index prefix plus the lowercased Name.
            Return "office.msothemecolorschemeindex.msothemeaccent4"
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
            ' The subject id is the scheme-index type and the result id is the integer type,
            ' matching the outer properties.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorSchemeIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Yields 8 and records it on the accessor before returning the same object.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(8)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeAccent5"

''' <summary>
''' Accent constant with value 9.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeAccent5Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Cacheable, because Execute always produces 9.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeAccent5"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Scheme-index prefix plus "msothemeaccent5".
            Return "office.msothemecolorschemeindex.msothemeaccent5"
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
            MyBase.New("noparam", attributes, OfficeMsoThemeColorSchemeIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only parameterless accesses pass. Any access with parameters gets False.
        ''' </summary>
        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Produces 9, stored as accessor.result with resolved set to True.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(9)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeAccent6"

''' <summary>
''' Last accent constant, with value 10, the top of the 5 to 10 accent run.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeAccent6Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One Cacheable action for the fixed value 10.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeAccent6"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Scheme-index prefix plus the lowercased Name.
            Return "office.msothemecolorschemeindex.msothemeaccent6"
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
            ' Subject and result ids mirror the outer SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorSchemeIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Yields 10. Like the other Execute methods, it overwrites any earlier accessor.result and
        ''' sets resolved.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(10)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "MsoThemeColorSchemeIndex"

''' <summary>
''' The one resolver in the file that yields a typed value instead of an integer. It takes
''' OfficeType as its subject and returns OfficeMsoThemeColorSchemeIndexType, the subject the twelve
''' scheme constants declare. Its Id is also the prefix of their Ids.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoThemeColorSchemeIndexResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Passes ResolverActionAttributes.None, so unlike every other action in the file it is not
        ' flagged Cacheable. Each Execute builds a new Result.
        Dim action = New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoThemeColorSchemeIndex"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is the scheme-index type itself, not IntegerType. This must agree with
            ' the TypeId set in Execute and the fourth constructor argument.
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is OfficeType, matching the third argument passed to MyBase.New in the
            ' nested action.
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msothemecolorschemeindex" is the exact prefix, before the dot, of the Ids of
            ' all twelve scheme constants.
            Return "office.msothemecolorschemeindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The only ImageKeys value here that is not "constant".
            Return "msothemecolorschemeindex"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeType, result OfficeMsoThemeColorSchemeIndexType. These are the same
            ' pair the outer SubjectTypeIds and ResultTypeIds report.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoThemeColorSchemeIndexType.Id)
        End Sub

        ''' <summary>
        ''' Parameterless accesses only, as in every action in the file.
        ''' </summary>
        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The Result carries only a TypeId and no value. That TypeId is the same id the twelve
            ' scheme constants name as their subject. It is stored on the accessor and flagged
            ' resolved, as in the constant actions.
            Dim res = New Result()
            res.TypeId = OfficeMsoThemeColorSchemeIndexType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeDark1"

''' <summary>
''' Scheme constant with value 1, the lowest of the twelve. Across the twelve scheme constants, 1
''' through 12 each appear exactly once. The regions run alphabetically, not by value: Dark1 is 1,
''' Light1 is 2, Dark2 is 3 and Light2 is 4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeDark1Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Cacheable, because Execute always yields 1.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeDark1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Scheme-index prefix plus "msothemedark1".
            Return "office.msothemecolorschemeindex.msothemedark1"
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
            ' Subject and result ids match the outer properties, the scheme-index type and
            ' IntegerType.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorSchemeIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Produces 1. A parameterless access leaves accessor.result holding this integer Result
        ''' and accessor.resolved True.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeDark2"

''' <summary>
''' Scheme constant with value 3. The value 2 belongs to msoThemeLight1 further down.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeDark2Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One Cacheable action for the fixed value 3.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeDark2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased Name under the scheme-index prefix.
            Return "office.msothemecolorschemeindex.msothemedark2"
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
            MyBase.New("noparam", attributes, OfficeMsoThemeColorSchemeIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns accessor.Has0Params unchanged.
        ''' </summary>
        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Yields 3 and stores it on the accessor before returning it.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeFollowedHyperlink"

''' <summary>
''' Scheme constant with value 12, the highest in the 1 to 12 run.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeFollowedHyperlinkResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Cacheable, since 12 never changes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeFollowedHyperlink"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Scheme-index prefix plus the lowercased Name.
            Return "office.msothemecolorschemeindex.msothemefollowedhyperlink"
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
            ' Subject is the scheme-index type and result is the integer type, as the outer
            ' properties report.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorSchemeIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Produces 12. It is the only scheme constant above the hyperlink value of 11.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(12)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeHyperlink"

''' <summary>
''' Scheme constant with value 11, one below msoThemeFollowedHyperlink.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeHyperlinkResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One Cacheable action for the fixed value 11.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeHyperlink"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Scheme-index prefix plus "msothemehyperlink".
            Return "office.msothemecolorschemeindex.msothemehyperlink"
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
            MyBase.New("noparam", attributes, OfficeMsoThemeColorSchemeIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only parameterless accesses reach Execute.
        ''' </summary>
        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Yields 11 on the accessor and marks it resolved.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(11)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeLight1"

''' <summary>
''' Scheme constant with value 2. It sits between Dark1 (1) and Dark2 (3) numerically, although its
''' region comes later.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeLight1Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Cacheable, because Execute always yields 2.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeLight1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased Name under the scheme-index prefix.
            Return "office.msothemecolorschemeindex.msothemelight1"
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
            ' Subject and result ids mirror the outer SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorSchemeIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Produces 2, stored as accessor.result with resolved set to True.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "msoThemeLight2"

''' <summary>
''' Scheme constant with value 4. It closes the Dark/Light group 1 to 4 that precedes the accents at
''' 5 to 10.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThemeLight2Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One Cacheable action for the fixed value 4.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Cacheable)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeLight2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorSchemeIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Scheme-index prefix plus "msothemelight2".
            Return "office.msothemecolorschemeindex.msothemelight2"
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
            MyBase.New("noparam", attributes, OfficeMsoThemeColorSchemeIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when accessor.Has0Params is True. Any access with parameters is refused.
        ''' </summary>
        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Yields 4. A parameterless access leaves accessor.result holding this integer Result and
        ''' accessor.resolved True.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = cyrevan.script.common.IntegerType.Result(4)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region
