' Resolves a zero-parameter element on an Office subject into a typed placeholder for the
' command-bar button hyperlink type. Three constant resolvers in this document, None, Open and
' InsertPicture, name that type as their subject and return the integers 0, 1 and 2. Through the
' MEF Export the class is picked up as an IElementResolver, and its action is created in
' InitializeMetadata.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class MsoCommandBarButtonHyperlinkTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action goes into the inherited _actions list; the None flag sets it apart from the
        ' integer members, which are flagged Constant.
        Dim a0 = New action_noparam(ResolverActionAttributes.None) : _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoCommandBarButtonHyperlinkType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoCommandBarButtonHyperlinkTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msocommandbarbuttonhyperlinktype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msocommandbarbuttonhyperlinktype"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' These subject and result ids repeat SubjectTypeIds and ResultTypeIds, so the action
            ' describes the same conversion as the resolver.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoCommandBarButtonHyperlinkTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The element is accepted only when the accessor reports Has0Params; a call with
            ' arguments is declined.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As New Result
            result.TypeId = OfficeMsoCommandBarButtonHyperlinkTypeType.Id
            accessor.Result = result
            accessor.Resolved = True

            Return accessor.Result
        End Function
    End Class
End Class
