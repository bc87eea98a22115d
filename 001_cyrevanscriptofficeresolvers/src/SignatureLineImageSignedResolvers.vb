' Defines four constant resolvers that take a signature-line-image subject and each yield a fixed
' integer: siglnimgSigned gives 4, siglnimgSignedValid 2, siglnimgSoftwareRequired 0 and
' siglnimgUnsigned 1. Each class is exported through MEF as an IElementResolver and, in
' InitializeMetadata, registers a single zero-parameter action flagged Constant. When a call is
' resolved, CanHandle is asked first. If it agrees, Execute stores the integer Result in the
' shared ElementAccessor, sets its resolved flag and returns that same object. The four classes
' differ only in name, Id and integer, so a new member can be made by copying one and changing
' those three.
Imports cyrevan.script.common

''' <summary>
''' siglnimgSigned : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class siglnimgSignedResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Each resolver nests its own action type, so the identical name action_noparam does not
    ''' clash: each one is scoped to its outer class.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Maps a signature-line-image subject to an integer result, the same pair the outer
            ' class reports through SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeSignatureLineImageType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Boolean

            ' An access with zero parameters passes, and one carrying any parameter makes this
            ' return False, so this action declines it.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Object

            ' Builds a fresh Result from the literal 4 on every call and reads nothing from scope,
            ' context or the subject, so every signature line image yields the same value.
            ' Assigning accessor.result before returning it keeps the returned object and the
            ' stored one identical.
            Dim k As Result = IntegerType.Result(4)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Flagged Constant, where the ambient SignatureLineImage resolver passes None; this fits
        ' Execute ignoring all of its inputs.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "siglnimgSigned"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureLineImageType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Extends the parent resolver's Id office.signaturelineimage with the lowercased Name,
            ' and TypeId returns this value, so keep the pattern when renaming.
            Return "office.signaturelineimage.siglnimgsigned"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' All four resolvers here report the key constant instead of their own name, unlike
            ' the ambient resolvers, which use their lowercased Name.
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' siglnimgSignedValid : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class siglnimgSignedValidResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureLineImageType.Id, IntegerType.Id)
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

            ' Same flow as siglnimgSigned but with the literal 2; Name, Id and this value are the
            ' only parts that differ.
            Dim k As Result = IntegerType.Result(2)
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
            Return "siglnimgSignedValid"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureLineImageType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The parent Id followed by the lowercased Name siglnimgSignedValid.
            Return "office.signaturelineimage.siglnimgsignedvalid"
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
''' siglnimgSoftwareRequired : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class siglnimgSoftwareRequiredResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureLineImageType.Id, IntegerType.Id)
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

            ' Returns 0, and resolved is still set to True, so a zero here is a real result and
            ' not a failed lookup.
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
            Return "siglnimgSoftwareRequired"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureLineImageType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Same pattern of parent Id plus lowercased Name.
            Return "office.signaturelineimage.siglnimgsoftwarerequired"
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
''' siglnimgUnsigned : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class siglnimgUnsignedResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureLineImageType.Id, IntegerType.Id)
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

            ' Returns 1, the only member of this file that produces that value.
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
            Return "siglnimgUnsigned"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureLineImageType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.signaturelineimage.siglnimgunsigned"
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
