' Resolves the ambient element SignatureLineImage on an office subject into an empty Result tagged
' with the signature-line-image type, which is the subject type the siglnimg constant resolvers
' use. The resolver is found through its MEF export and registers one action in
' InitializeMetadata. That action's CanHandle and Execute both work on the same ElementAccessor,
' and Execute writes its output into it.
Imports cyrevan.script.common

''' <summary>
''' SignatureLineImage : ambiant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class SignatureLineImageResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result Ids passed here are the same pair that SubjectTypeIds and
            ' ResultTypeIds report below, so change them together.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeSignatureLineImageType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Object

            ' No value is passed to Result and only its TypeId is set, so the result identifies a
            ' type rather than holding data read from a document.
            Dim k As New Result
            k.TypeId = OfficeSignatureLineImageType.Id
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SignatureLineImage"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeSignatureLineImageType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.signaturelineimage"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "signaturelineimage"
        End Get
    End Property

End Class
