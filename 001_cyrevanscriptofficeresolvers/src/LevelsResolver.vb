' Resolves Levels on a Ruler2 subject and returns the ruler's levels object wrapped as an
' OfficeRulerLevels2Type result, so later links can work on it. Unlike the scalar resolvers in
' this project, it derives from AbstractOfficeCollectionResolver. Its single action matches when
' the previous result's type id is OfficeRuler2Type.Id and reads Levels by late binding.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LevelsResolver
    Inherits AbstractOfficeCollectionResolver

    ''' <summary>
    ''' Registers the only action. It declares no parameters, so the whole Levels object is returned
    ''' rather than one indexed level.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'ruler2.Levels()
        Dim action As New action_ruler2_levels(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Levels"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeRuler2Type.Id
        End Get
    End Property

    ''' <summary>
    ''' The result type is the levels type, not the ruler type, so a following link is matched
    ''' against OfficeRulerLevels2Type.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeRulerLevels2Type.Id
        End Get
    End Property


    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "office.levels"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "levels"
        End Get
    End Property

    Public Class action_ruler2_levels
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("ruler2", attributes, OfficeRuler2Type.Id, OfficeRulerLevels2Type.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeRuler2Type.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Read-only: there is no assignment branch, and the object from Levels goes straight to
        ''' OfficeRulerLevels2Type.Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevValue As Object = accessor.prev.result.Obj

            ' Late-bound property read; a subject lacking Levels raises at run time.
            Dim value As Object = prevValue.Levels
            accessor.result = OfficeRulerLevels2Type.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
