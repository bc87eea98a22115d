' Maps the None member of the command-bar button hyperlink type to the integer 0, the lowest of
' the three values (0, 1, 2) given by the None, Open and InsertPicture resolvers in this document.
' The class is exported through MEF, takes the hyperlink type as its subject, and yields an
' IntegerType result from a single Constant-flagged action.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class msoCommandBarButtonHyperlinkNoneResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Constant) : _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCommandBarButtonHyperlinkNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This ties the member to the value produced by
            ' MsoCommandBarButtonHyperlinkTypeResolver rather than to a raw Office subject.
            Return OfficeMsoCommandBarButtonHyperlinkTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msocommandbarbuttonhyperlinktype.msocommandbarbuttonhyperlinknone"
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
            ' The ids passed here are the same pair that SubjectTypeIds and ResultTypeIds report.
            MyBase.New("noparam", attributes, OfficeMsoCommandBarButtonHyperlinkTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(0)
            accessor.Result = result
            ' Resolved is set before returning, so the accessor itself records the outcome and not
            ' only the return value.
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class
End Class
