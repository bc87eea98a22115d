' Resolves the ambient element SignatureType on an office subject and returns a Result that
' carries only the OfficeSignatureTypeType Id. It is exported through MEF and adds one
' attribute-free action in InitializeMetadata. That action handles only parameterless access,
' stores its result in the ElementAccessor and flags it resolved.
Imports cyrevan.script.common

''' <summary>
''' SignatureType : ambiant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class SignatureTypeResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Maps an office subject to a signature-type result, the same pair that SubjectTypeIds
            ' and ResultTypeIds report.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeSignatureTypeType.Id)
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

            ' Built with no value, so the output identifies a type and holds no document data.
            Dim k As New Result
            k.TypeId = OfficeSignatureTypeType.Id
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Passes None rather than Constant, as the other ambient resolvers do.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SignatureType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeSignatureTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.signaturetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "signaturetype"
        End Get
    End Property

End Class
