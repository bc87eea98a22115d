' Reads the major font set from a theme font scheme object and hands it on as a theme fonts value
' for later steps in a script chain. Unlike most resolvers here, it inherits
' AbstractOfficeCollectionResolver. Its single parameterless action checks that the prior result
' has the theme font scheme type id. It then reads the member late-bound and wraps the object with
' OfficeThemeFontsType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MajorFontResolver
    Inherits AbstractOfficeCollectionResolver

    Public Class action_themefontscheme_majorfont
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
            ' This is the object inside the prior result; CanHandle has already confirmed its type
            ' id, so no check is repeated here.
            Dim parent As Object = accessor.prev.result.Obj
            Dim result As Object
            result = parent.MajorFont
            ' The wrapper's type id is what a following step's CanHandle compares, just as this
            ' class's CanHandle compares against OfficeThemeFontSchemeType.Id.
            accessor.result = OfficeThemeFontsType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_themefontscheme_majorfont(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MajorFont"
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
            Return "office.majorfont"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "majorfont"
        End Get
    End Property
End Class
