' Resolves the ambient element SignatureProviderDetail on an office subject into a value-less
' Result typed as OfficeSignatureProviderDetailType, which is the subject type the sigprovdet
' constant resolvers expect. A single parameterless action, registered with no attributes, does
' the work. Once CanHandle accepts, Execute writes into the ElementAccessor.
Imports cyrevan.script.common

''' <summary>
''' SignatureProviderDetail : ambiant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class SignatureProviderDetailResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeSignatureProviderDetailType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Boolean

            ' An access with any parameter is refused, as with every resolver shown here.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Object

            ' No object is wrapped, so the Result only names the provider-detail type; this TypeId
            ' and ResultTypeIds name the same Id.
            Dim k As New Result
            k.TypeId = OfficeSignatureProviderDetailType.Id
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
            Return "SignatureProviderDetail"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeSignatureProviderDetailType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.signatureproviderdetail"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The lowercased Name, which is the pattern the ambient resolvers use; the constant
            ' resolvers report constant instead.
            Return "signatureproviderdetail"
        End Get
    End Property

End Class
