Imports cyrevan.script.common

''' <summary>
''' sigprovdetUIOnly : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class sigprovdetUIOnlyResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Zero-argument constant on a provider detail handle that yields 2.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction


        ''' <summary>
        ''' Hands the base class the action name "noparam", the caller's attributes, and the subject
        ''' and result type ids; these are the same ids the outer resolver returns from
        ''' SubjectTypeIds and ResultTypeIds, which keeps the action's declared types in step with
        ''' its resolver.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureProviderDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the accessor's parameter count decides the answer; resolver, scope and context are
        ''' not read.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Boolean

            ' Any argument makes CanHandle return False, so the name can only be used bare.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Builds the result from a literal, stores it on the accessor, marks the accessor resolved
        ''' and returns the stored value, so a caller can read the outcome from either the return
        ''' value or the accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Object

            ' 2 is used once among the provider detail codes, which run from 0 to 4 across two
            ' files.
            Dim k As Result = IntegerType.Result(2)
            ' The result is written before resolved is set, so once resolved reads True the
            ' accessor already holds the value.
            accessor.result = k
            accessor.resolved = True
            ' Returns accessor.result rather than k; both hold the same value at this point.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Adds a single action to the inherited _actions list and nothing else, so there is no form of
    ''' this name that takes arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registered as Constant; Execute ignores scope and context, so the value never
        ' depends on them.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    ''' <summary>
    ''' The lowercase of this name, "sigprovdetuionly", is the last segment of Id.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigprovdetUIOnly"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' A single id string, matching the result id given to the action constructor.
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
            Return "office.signatureproviderdetail.sigprovdetuionly"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId forwards to the shared Id, so the per-instance and per-type identifiers
            ' cannot differ.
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
''' sigprovdetUseOfficeStampUI : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class sigprovdetUseOfficeStampUIResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Yields 4, the highest provider detail code.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction


        ''' <summary>
        ''' Same base call as the other provider detail actions; only the enclosing class and the
        ''' value in Execute set it apart.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureProviderDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Example: a bare reference has zero parameters and gets True; the same name followed by
        ''' one argument gets False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Ignores every argument except accessor, which receives the literal and the resolved
        ''' flag.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Object

            ' Same integer as siglnimgSigned; the two belong to different subject types.
            Dim k As Result = IntegerType.Result(4)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers only the noparam action, flagged Constant, in the inherited list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigprovdetUseOfficeStampUI"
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
            ' The last segment of this id, "sigprovdetuseofficestampui", is Name lowercased.
            Return "office.signatureproviderdetail.sigprovdetuseofficestampui"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returning the shared Id keeps TypeId and Id identical without a second string
            ' literal.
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
''' sigprovdetUseOfficeUI : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class sigprovdetUseOfficeUIResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Yields 3 on a provider detail handle.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureProviderDetailType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Boolean

            ' Returns True only for an accessor with no parameters.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Example: for a bare sigprovdetUseOfficeUI the accessor ends with result
        ''' IntegerType.Result(3) and resolved True, and that same value is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Object

            ' 3 sits between sigprovdetUIOnly (2) and sigprovdetUseOfficeStampUI (4).
            Dim k As Result = IntegerType.Result(3)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action for the name; no variant with parameters is registered.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigprovdetUseOfficeUI"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' All three resolvers here use OfficeSignatureProviderDetailType.Id as subject,
            ' matching each action's constructor.
            Return OfficeSignatureProviderDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.signatureproviderdetail." followed by "sigprovdetuseofficeui", the
            ' lowercased Name; renaming Name without updating this literal would leave the two out
            ' of step.
            Return "office.signatureproviderdetail.sigprovdetuseofficeui"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses the shared "constant" image key, as does every code resolver in this
            ' plug-in.
            Return "constant"
        End Get
    End Property

End Class
