' Defines two constant resolvers whose subject is the signature-provider-detail type and whose
' result is an integer: sigprovdetHashAlgorithm yields 1 and sigprovdetUrl yields 0. Each is
' exported through MEF as an IElementResolver and registers one Constant action in
' InitializeMetadata. That action accepts only parameterless access. Execute never looks at its
' inputs; it writes a new integer Result into the ElementAccessor, marks it resolved and returns
' it.
Imports cyrevan.script.common

''' <summary>
''' sigprovdetHashAlgorithm : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class sigprovdetHashAlgorithmResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is OfficeSignatureProviderDetailType, which is the result type of the
            ' ambient SignatureProviderDetail resolver.
            MyBase.New("noparam", attributes, OfficeSignatureProviderDetailType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Boolean

            ' Any parameter on the access makes this action decline, and the resolver registers no
            ' second action to take such calls.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Object

            ' The integer 1 is fixed, so the same value comes back for every provider detail. A
            ' new Result is created on each call, so two calls never hand back the same instance.
            Dim k As Result = IntegerType.Result(1)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigprovdetHashAlgorithm"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureProviderDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The prefix office.signatureproviderdetail equals SignatureProviderDetailResolver.Id,
            ' and the tail is the lowercased Name.
            Return "office.signatureproviderdetail.sigprovdethashalgorithm"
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

End Class

''' <summary>
''' sigprovdetUrl : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class sigprovdetUrlResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Declares the same subject-to-integer mapping as sigprovdetHashAlgorithm.
            MyBase.New("noparam", attributes, OfficeSignatureProviderDetailType.Id, IntegerType.Id)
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

            ' Yields 0 with resolved set to True, so this counts as a successful result and not an
            ' unresolved one.
            Dim k As Result = IntegerType.Result(0)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigprovdetUrl"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureProviderDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.signatureproviderdetail.sigprovdeturl"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Reports constant, like every Constant-flagged resolver in these files.
            Return "constant"
        End Get
    End Property

End Class
