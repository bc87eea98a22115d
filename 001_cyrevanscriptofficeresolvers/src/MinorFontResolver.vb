' Reads the minor font set from a theme font scheme object and passes it on as a theme fonts value
' for further script steps. It mirrors MajorFontResolver in all but the action class name, the
' member read, and the Name, Id and ImageKeys strings, and it shares that class's base,
' AbstractOfficeCollectionResolver. CanHandle accepts only a prior result with the theme font
' scheme type id. Execute reads the member late-bound and wraps the object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MinorFontResolver
    Inherits AbstractOfficeCollectionResolver

    Public Class action_themefontscheme_minorfont
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("themefontscheme", attributes, OfficeThemeFontSchemeType.Id, OfficeThemeFontsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeThemeFontSchemeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' CanHandle has already filtered on type id, so the object is used without a further
            ' check; a null object makes the late-bound read below throw.
            Dim parent As Object = accessor.prev.result.Obj
            Dim result As Object
            result = parent.MinorFont
            accessor.result = OfficeThemeFontsType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' This one action, which takes no parameters, is the resolver's only entry in _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_themefontscheme_minorfont(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MinorFont"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeThemeFontSchemeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeThemeFontsType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.minorfont"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "minorfont"
        End Get
    End Property
End Class
