' Resolves the InsertPicture member of the command-bar button hyperlink type to the integer 2. Its
' subject is the type produced by MsoCommandBarButtonHyperlinkTypeResolver, so a script reaches
' this value by first resolving that type on an Office subject and then this name on it. The
' sibling None and Open resolvers in this document return 0 and 1.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class msoCommandBarButtonHyperlinkInsertPictureResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Constant) : _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCommandBarButtonHyperlinkInsertPicture"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCommandBarButtonHyperlinkTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is formed from the parent type's Id, a dot, and the lowercased Name.
            Return "office.msocommandbarbuttonhyperlinktype.msocommandbarbuttonhyperlinkinsertpicture"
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

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoCommandBarButtonHyperlinkTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a parameterless use matches; supplying any argument makes CanHandle return
            ' False.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The scope, context and resolver arguments are not consulted, so the result is always
            ' 2.
            Dim result = IntegerType.Result(2)
            accessor.Result = result
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class
End Class
