' Resolves MsoTextCharWrap on an Office subject to a result of the char wrap type that holds no
' value. That type id is the subject taken by the msoCharWrapMixed, msoCustomCharWrap,
' msoNoCharWrap, msoStandardCharWrap and msoStrictCharWrap resolvers here. InitializeMetadata
' registers the one action, which runs only when no parameters are given.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class MsoTextCharWrapResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The attribute is None, not Constant, because Execute yields a type marker rather than a
        ' fixed number.
        Dim act_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(act_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoTextCharWrap"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.office.OfficeMsoTextCharWrapType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' This id is the prefix of the char wrap constant ids, for example
    ''' office.msotextcharwrap.msonocharwrap.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "office.msotextcharwrap"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ' icon for resolver
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msotextcharwrap"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The last two ids equal SubjectTypeIds and ResultTypeIds above and must stay in step
            ' with them.
            MyBase.New("noparam", attributes,
                       OfficeType.Id,
                       cyrevan.script.office.OfficeMsoTextCharWrapType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim handled = False
            ' The action declines whenever the accessor carries any parameter.
            If accessor.Has0Params Then
                handled = True
            End If
            Return handled
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A bare Result whose only content is the char wrap type id.
            Dim r As New cyrevan.script.common.Result
            r.TypeId = cyrevan.script.office.OfficeMsoTextCharWrapType.Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
