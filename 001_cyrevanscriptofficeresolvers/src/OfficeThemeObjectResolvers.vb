' Exposes three properties of an Office theme object (its color, effect and font schemes) to the
' script engine as resolvers. Each resolver class carries one nested action. The engine picks an
' action by calling CanHandle on the result of the previous step in an access chain, then calls
' Execute. Execute reads the matching scheme from the previous step's object and wraps it as the
' next step's typed result. Every step here is read-only.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets MEF composition find this class as an IElementResolver, with no
''' explicit registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ThemeColorSchemeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the single action into the inherited _actions list; with no action added, the
    ''' resolver has nothing to match.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_officetheme_themecolorscheme(0)
        Me._actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ThemeColorScheme"
        End Get
    End Property

    ''' <summary>
    ''' Subject and result ids state the type-id pair this resolver maps from and to; the nested
    ''' action's base constructor receives the same pair.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeOfficeThemeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeThemeColorSchemeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base class's shared Id, so TypeId below returns this class's own id
    ''' string.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.themecolorscheme"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "themecolorscheme"
        End Get
    End Property

    ''' <summary>
    ''' Maps a step whose previous result is an Office theme to its color scheme.
    ''' </summary>
    Public Class action_officetheme_themecolorscheme
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("officetheme", attributes, OfficeOfficeThemeType.Id, OfficeThemeColorSchemeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only on the previous step's TypeId; if accessor.prev or its result is
            ' Nothing, this line throws NullReferenceException.
            If accessor.prev.result.TypeId = OfficeOfficeThemeType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj is used without a cast, so the scheme member is looked up at run time on
            ' whatever object the previous step holds.
            Dim d = accessor.prev.result.Obj
            Dim r = d.ThemeColorScheme

            ' Setting resolved marks the step as done for the caller, and the same result is also
            ' returned.
            accessor.result = OfficeThemeColorSchemeType.Result(r)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Same pattern as the color-scheme resolver, with the theme's effect scheme as its result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ThemeEffectSchemeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_officetheme_themeeffectscheme(0)
        Me._actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ThemeEffectScheme"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeOfficeThemeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeThemeEffectSchemeType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.themeeffectscheme"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "themeeffectscheme"
        End Get
    End Property

    Public Class action_officetheme_themeeffectscheme
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("officetheme", attributes, OfficeOfficeThemeType.Id, OfficeThemeEffectSchemeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts the same subject type as the other two theme actions; the resolvers differ
            ' only in the member read and the result type.
            If accessor.prev.result.TypeId = OfficeOfficeThemeType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim d = accessor.prev.result.Obj
            ' A Nothing value is passed on to Result unchanged; no check is made here.
            Dim r = d.ThemeEffectScheme

            accessor.result = OfficeThemeEffectSchemeType.Result(r)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Same pattern again, with the theme's font scheme as its result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ThemeFontSchemeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_officetheme_themefontscheme(0)
        Me._actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ThemeFontScheme"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeOfficeThemeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeThemeFontSchemeType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.themefontscheme"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "themefontscheme"
        End Get
    End Property

    Public Class action_officetheme_themefontscheme
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("officetheme", attributes, OfficeOfficeThemeType.Id, OfficeThemeFontSchemeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeOfficeThemeType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The previous step must hold the theme object itself, since CanHandle has already
            ' matched its type id.
            Dim d = accessor.prev.result.Obj
            Dim r = d.ThemeFontScheme

            accessor.result = OfficeThemeFontSchemeType.Result(r)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
