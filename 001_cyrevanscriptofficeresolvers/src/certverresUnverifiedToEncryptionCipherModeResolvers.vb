' Defines a set of element resolvers, each exported through System.ComponentModel.Composition as
' IElementResolver, so a composition container can discover it as a part without registration
' code. Each outer class extends AbstractOfficeResolver and reports a Name, a subject type id, a
' result type id, an image key and a dotted lowercase Id. In InitializeMetadata, each outer class
' adds one nested action_noparam to the inherited _actions list. That action's CanHandle accepts
' only an accessor with no parameters. Its Execute builds a Result, stores it in accessor.result,
' sets accessor.resolved and returns the same object. Most resolvers yield a fixed IntegerType
' value and are tagged Constant; ContentVerificationResultsEnumResolver and
' EncryptionCipherModeResolver take an OfficeType subject, are tagged None, and return a Result
' carrying only a TypeId, which is the id the matching constant resolvers declare as their
' subject.
Imports cyrevan.script.common

''' <summary>
''' Resolves the zero-argument member certverresUnverified on a value of
''' OfficeCertificateVerificationResultsType to the integer 2. The Export attribute is what makes
''' the class visible to the composition catalog; removing it leaves the class compiled but never
''' offered as a resolver.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class certverresUnverifiedResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Only chains to the base constructor. The public parameterless form is what the composition
    ''' container needs in order to create the exported part itself.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Adds the single action this resolver offers to the inherited _actions list. It is tagged
    ''' Constant, which matches Execute ignoring scope, context and subject and returning the same
    ''' integer on every call.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "certverresUnverified"
        End Get
    End Property

    ''' <summary>
    ''' Must agree with the result id passed to action_noparam and with the IntegerType result built
    ''' in Execute; all three name the integer type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCertificateVerificationResultsType.Id
        End Get
    End Property

    ''' <summary>
    ''' The key is office., then the subject segment, then the Name lowercased; for example,
    ''' certverresUnverified becomes office.certificateverificationresults.certverresunverified.
    ''' TypeId returns this same string, so the shared and instance views agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.certificateverificationresults.certverresunverified"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every integer-returning resolver here reports the key constant. Only the two type-handle
    ''' resolvers use keys of their own.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each outer class nests its own action_noparam, so the short name never clashes; this one
    ''' binds the certificate-verification subject to an integer result.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids passed here repeat the outer SubjectTypeIds and
            ' ResultTypeIds. Changing one side without the other leaves the action and its
            ' resolver describing different types.
            MyBase.New("noparam", attributes, OfficeCertificateVerificationResultsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' An accessor that carries any argument is refused, so a call written with parameters
            ' never reaches Execute through this action.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Builds the integer 2. contverresUnverifiedResolver and encprovdetBlockCipherResolver
            ' return the same number under other subject types, so the integer alone does not show
            ' which constant produced it.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(2)
            ' Fills result before flagging resolved, so anything that checks resolved finds the
            ' value already present; the return value is that same object.
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Yields 3 for certverresValid. Across the certificate-verification subject, the three constants
''' here are Verifying 1, Unverified 2 and Valid 3.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class certverresValidResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Chains to AbstractOfficeResolver only; any setup the base performs happens there.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Exactly one action is registered, so the zero-argument form is the only way this resolver
    ''' can be matched.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "certverresValid"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCertificateVerificationResultsType.Id
        End Get
    End Property

    ''' <summary>
    ''' Differs from the certverresUnverified key only in its last segment. TypeId hands back this
    ''' string unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.certificateverificationresults.certverresvalid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeCertificateVerificationResultsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Has0Params decides alone; the resolver, scope and context arguments are not
            ' consulted.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Yields 3, the value contverresValidResolver and encprovdetCipherBlockSizeResolver
            ' also return on their own subjects.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(3)
            ' The value reaches the caller both through the accessor fields and through the return
            ' value.
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Gives certverresVerifying the integer 1, the lowest of the three certificate-verification
''' constants shown here.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class certverresVerifyingResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Marked Constant like its siblings, because Execute depends on nothing but the literal below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "certverresVerifying"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCertificateVerificationResultsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Same office.certificateverificationresults. prefix as the other two certificate
            ' constants, then the lowercased Name.
            Return "office.certificateverificationresults.certverresverifying"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeCertificateVerificationResultsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' False here lets the accessor go unclaimed by this action whenever it carries
            ' arguments.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Result(1) also comes back from contverresVerifying, cipherModeCBC and
            ' encprovdetAlgorithm, each on a different subject type.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(1)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Takes an OfficeType subject and yields a value typed as OfficeContentVerificationResultsType.
''' That is the subject type the five contverres resolvers declare, so its output carries the type
''' those constants are written against.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class ContentVerificationResultsEnumResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Tagged None rather than Constant. Execute still makes a new Result on each call, but
        ' that Result carries a type, not a number.
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.None)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ContentVerificationResultsEnum"
        End Get
    End Property

    ''' <summary>
    ''' The result type is the verification-results type itself, not IntegerType. That shared id is
    ''' what ties this resolver to the contverres constants.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeContentVerificationResultsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.contentverificationresultsenum"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Aside from encryptionciphermode, this is the only image key in these resolvers that is not
    ''' constant.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "contentverificationresultsenum"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' OfficeType as subject and OfficeContentVerificationResultsType as result must match
            ' the outer SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeContentVerificationResultsType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Only TypeId is assigned on the new Result, so it serves as a typed handle with no
            ' data of its own, and a fresh one is made per call.
            Dim k As New cyrevan.script.common.Result
            k.TypeId = OfficeContentVerificationResultsType.Id
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Yields 0 for contverresError. Across the content-verification subject, the values are Error 0,
''' Verifying 1, Unverified 2, Valid 3 and Modified 4.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class contverresErrorResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Constant tag, with one action, as for every integer resolver in this set.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "contverresError"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This subject is the id ContentVerificationResultsEnumResolver reports as its result
            ' type.
            Return OfficeContentVerificationResultsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The key starts with office.contentverificationresults., which is shared by all five
            ' contverres resolvers.
            Return "office.contentverificationresults.contverreserror"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeContentVerificationResultsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Zero is a real value here, not an absence: resolved is still set True, so a caller
            ' must not read 0 as a failed lookup.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(0)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Yields 4 for contverresModified, the highest of the content-verification constants.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class contverresModifiedResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Registers the single zero-argument action and nothing else.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "contverresModified"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeContentVerificationResultsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Last segment is the lowercased Name, contverresmodified.
            Return "office.contentverificationresults.contverresmodified"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeContentVerificationResultsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Refuses any parameterised access; only a bare member reference is handled.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Result(4) is also what encprovdetCipherModeResolver returns, under the
            ' encryption-provider-detail subject.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(4)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Yields 2 for contverresUnverified, the same integer certverresUnverifiedResolver gives on the
''' certificate-verification subject.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class contverresUnverifiedResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        ' Constant, like the other contverres resolvers.
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "contverresUnverified"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeContentVerificationResultsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Matches the lowercased Name after the shared content-verification prefix.
            Return "office.contentverificationresults.contverresunverified"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeContentVerificationResultsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The only condition checked is the parameter count.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Builds 2, which sits between contverresVerifying at 1 and contverresValid at 3.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(2)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Yields 3 for contverresValid on an OfficeContentVerificationResultsType subject.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class contverresValidResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' One action, tagged Constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "contverresValid"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeContentVerificationResultsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased contverresValid appended to the content-verification prefix.
            Return "office.contentverificationresults.contverresvalid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeContentVerificationResultsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' With arguments present, this returns False and Execute is not reached through this
            ' action.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Builds 3, the same value certverresValidResolver returns for the certificate
            ' subject.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(3)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Yields 1 for contverresVerifying, the content-verification constant just above contverresError.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class contverresVerifyingResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Single action, tagged Constant.
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "contverresVerifying"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeContentVerificationResultsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name contverresverifying after the shared prefix.
            Return "office.contentverificationresults.contverresverifying"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeContentVerificationResultsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts only the no-argument form.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Builds 1; across the content-verification constants, only contverresError is lower,
            ' at 0.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(1)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Yields 1 for cipherModeCBC on an OfficeEncryptionCipherModeType subject, the type
''' EncryptionCipherModeResolver produces; its sibling cipherModeECB yields 0.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class cipherModeCBCResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Constant, since the value never depends on the subject instance.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "cipherModeCBC"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeEncryptionCipherModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The key extends EncryptionCipherModeResolver's office.encryptionciphermode with the
            ' lowercased Name.
            Return "office.encryptionciphermode.ciphermodecbc"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeEncryptionCipherModeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Argument-bearing access is refused.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Builds 1; within the cipher-mode subject, only cipherModeECB is lower, at 0.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(1)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Yields 0 for cipherModeECB, the other cipher-mode constant next to cipherModeCBC at 1.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class cipherModeECBResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "cipherModeECB"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeEncryptionCipherModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Same office.encryptionciphermode. prefix as cipherModeCBC, ending in ciphermodeecb.
            Return "office.encryptionciphermode.ciphermodeecb"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeEncryptionCipherModeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only a parameterless accessor is handled.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' As with contverresError, 0 is a real value and the accessor is still marked
            ' resolved.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(0)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Takes an OfficeType subject and yields a handle typed as OfficeEncryptionCipherModeType, the
''' subject the two cipherMode resolvers declare. Unlike encprovdetCipherModeResolver, it returns a
''' type, not a number.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class EncryptionCipherModeResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Tagged None, like ContentVerificationResultsEnumResolver, because its result is a typed
        ' handle rather than a literal.
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.None)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "EncryptionCipherMode"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeEncryptionCipherModeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The two cipherMode keys extend this string with a dot and their lowercased Name.
            Return "office.encryptionciphermode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses its own image key instead of constant.
            Return "encryptionciphermode"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' OfficeType in and OfficeEncryptionCipherModeType out, mirroring the outer
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeEncryptionCipherModeType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' A new Result with only TypeId set, made per call, so no value is carried beyond the
            ' type.
            Dim k As New cyrevan.script.common.Result
            k.TypeId = OfficeEncryptionCipherModeType.Id
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Yields 1 for encprovdetAlgorithm on an OfficeEncryptionProviderDetailType subject. The four
''' provider-detail constants run Algorithm 1, BlockCipher 2, CipherBlockSize 3 and CipherMode 4.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class encprovdetAlgorithmResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "encprovdetAlgorithm"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeEncryptionProviderDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The prefix office.encryptionproviderdetail. is shared by all four encprovdet
            ' resolvers.
            Return "office.encryptionproviderdetail.encprovdetalgorithm"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeEncryptionProviderDetailType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Rejects any access that passes arguments.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Builds 1, the lowest of the provider-detail constants; no provider-detail constant
            ' here uses 0.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(1)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Yields 2 for encprovdetBlockCipher on the provider-detail subject.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class encprovdetBlockCipherResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Constant tag with one action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "encprovdetBlockCipher"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeEncryptionProviderDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name encprovdetblockcipher after the provider-detail prefix.
            Return "office.encryptionproviderdetail.encprovdetblockcipher"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeEncryptionProviderDetailType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Has0Params alone decides whether this action applies.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Builds 2, which sits between encprovdetAlgorithm at 1 and encprovdetCipherBlockSize
            ' at 3.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(2)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Yields 3 for encprovdetCipherBlockSize on the provider-detail subject.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class encprovdetCipherBlockSizeResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "encprovdetCipherBlockSize"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeEncryptionProviderDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name after the provider-detail prefix.
            Return "office.encryptionproviderdetail.encprovdetcipherblocksize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeEncryptionProviderDetailType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Parameterised access is refused here too.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Builds 3; the only higher provider-detail constant is encprovdetCipherMode at 4.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(3)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
''' <summary>
''' Yields the integer 4 for encprovdetCipherMode on the provider-detail subject. Despite the
''' similar name, it returns a plain integer, not the OfficeEncryptionCipherModeType handle that
''' EncryptionCipherModeResolver gives.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class encprovdetCipherModeResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "encprovdetCipherMode"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the provider-detail type, not OfficeEncryptionCipherModeType, so this
    ''' resolver does not compete with the cipherMode constants.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeEncryptionProviderDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.encryptionproviderdetail.encprovdetciphermode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeEncryptionProviderDetailType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        '''<summary>
        '''When accessor.params == 0
        '''</summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only a zero-argument accessor is handled.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Param Count 0 
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Builds 4, the highest provider-detail constant and the same value
            ' contverresModifiedResolver returns on its own subject.
            Dim k As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(4)
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
