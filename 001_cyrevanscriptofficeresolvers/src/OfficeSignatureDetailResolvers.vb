' Supplies script element resolvers for Office signature properties, each picked up by MEF as an
' IElementResolver. Fourteen resolvers take an OfficeSignatureDetailType subject and return a
' fixed integer. One takes an OfficeSignatureLineImageType subject and returns a fixed integer.
' SignatureDetailResolver turns an OfficeType subject into a result tagged
' OfficeSignatureDetailType, which is the subject type the fourteen detail resolvers declare. Each
' resolver adds one parameterless action in InitializeMetadata; that action accepts only a
' zero-parameter access, and its Execute writes the result to the accessor, sets resolved and
' returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.common
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Returns the constant 17 as a member of a signature-detail subject. The Export attribute makes a
''' MEF composition container offer this class wherever an IElementResolver is imported.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetDelSuggSignerSetResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds exactly one action to the inherited _actions list, so this resolver has a single way to
    ''' be invoked.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' ReadOnly is passed straight through to the action; only SignatureDetailResolver in this
        ' file passes None instead.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Each resolver here declares its own nested action_noparam, so the name is unique only within
    ''' its enclosing class.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            ' Registers the action as noparam with subject OfficeSignatureDetailType.Id and result
            ' IntegerType.Id. These match SubjectTypeIds and ResultTypeIds below and must change
            ' together with them.
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the access only when it carries zero parameters. A call with even one argument
        ''' gets False, and the resolver, scope and context arguments are never consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Ignores the subject and all arguments, so every call yields 17. The result is stored on
        ''' the accessor and resolved is set before returning, so accessor.result and the return
        ''' value are the same object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(17)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Id below is this name lowercased and prefixed with office.signaturedetail., e.g.
    ''' sigdetDelSuggSignerSet becomes office.signaturedetail.sigdetdelsuggsignerset; every resolver
    ''' in this file follows the same pattern.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetDelSuggSignerSet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' OfficeSignatureDetailType.Id is also what SignatureDetailResolver reports as its
    ''' ResultTypeIds, which links the two levels.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so it can be read without an instance; TypeId returns it, so the static and instance
    ''' identifiers cannot differ.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.signaturedetail.sigdetdelsuggsignerset"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' All fifteen constant resolvers report the key constant; only SignatureDetailResolver reports
    ''' a different key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 10 on a signature-detail subject. It is built like the other constant
''' resolvers; only the value, Name and Id differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetDocPreviewImgResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Without this registration the inherited _actions list would hold no action for this
    ''' resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            ' Subject and result type ids must stay equal to SubjectTypeIds and ResultTypeIds
            ' further down.
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True only for a zero-parameter access; a call with one argument falls through to False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Passes the value 10 through IntegerType.Result on every call, whatever the subject, then
        ''' marks the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(10)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetDocPreviewImg"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' sigdetDocPreviewImg lowercased under the office.signaturedetail. prefix.
            Return "office.signaturedetail.sigdetdocpreviewimg"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 14 on a signature-detail subject, through the same single noparam
''' action as its siblings.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetHashAlgorithmResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            ' The subject type OfficeSignatureDetailType.Id confines this action to values that
            ' SignatureDetailResolver produces.
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any non-empty parameter list is declined; only the bare member access is handled.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Produces 14 regardless of input. Within the signature-detail resolvers, each constant is
        ''' distinct, so two of them never return the same number.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(14)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetHashAlgorithm"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Traced from Name: sigdetHashAlgorithm becomes sigdethashalgorithm, prefixed with
            ' office.signaturedetail.
            Return "office.signaturedetail.sigdethashalgorithm"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 6 on a signature-detail subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetHorizResolutionResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            ' Same subject and result pairing as every signature-detail constant resolver.
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Returns 6 without reading the subject, scope or context. The accessor is updated first,
        ''' then its result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(6)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetHorizResolution"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' sigdetHorizResolution lowercased under the office.signaturedetail. prefix.
            Return "office.signaturedetail.sigdethorizresolution"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 12 on a signature-detail subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetIPCurrentViewResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero parameters is the only accepted shape for this member.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always 12; the accessor ends up resolved with that integer result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(12)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetIPCurrentView"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' sigdetIPCurrentView becomes sigdetipcurrentview under the shared prefix.
            Return "office.signaturedetail.sigdetipcurrentview"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 11 on a signature-detail subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetIPFormHashResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any access that supplies arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always 11; the value does not depend on the subject instance.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(11)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetIPFormHash"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' sigdetIPFormHash lowercased under the office.signaturedetail. prefix.
            Return "office.signaturedetail.sigdetipformhash"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 0 on a signature-detail subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetLocalSigningTimeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only a parameterless access is handled.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Zero is returned as a real integer result with resolved set True, not as an unresolved
        ''' or empty access; callers must not treat 0 as failure.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetLocalSigningTime"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' sigdetLocalSigningTime becomes sigdetlocalsigningtime under the shared prefix.
            Return "office.signaturedetail.sigdetlocalsigningtime"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 5 on a signature-detail subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetNumberOfMonitorsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True for a zero-parameter access, False for anything else.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always 5, written to the accessor before being returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(5)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetNumberOfMonitors"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' sigdetNumberOfMonitors lowercased under the office.signaturedetail. prefix.
            Return "office.signaturedetail.sigdetnumberofmonitors"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 3 on a signature-detail subject. siglnimgSignedInvalidResolver also
''' returns 3, but on a different subject type, so the two do not share a subject type.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetOfficeVersionResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the argument-free access is handled.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always 3, independent of the subject.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetOfficeVersion"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' sigdetOfficeVersion becomes sigdetofficeversion under the shared prefix.
            Return "office.signaturedetail.sigdetofficeversion"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 15 on a signature-detail subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetShouldShowViewWarningResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' An access with parameters is declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always 15; the accessor is marked resolved with this integer result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(15)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetShouldShowViewWarning"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' sigdetShouldShowViewWarning lowercased under the office.signaturedetail. prefix.
            Return "office.signaturedetail.sigdetshouldshowviewwarning"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 13 on a signature-detail subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetSignatureTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a parameterless access.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always 13, set on the accessor and then returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(13)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetSignatureType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' sigdetSignatureType becomes sigdetsignaturetype under the shared prefix.
            Return "office.signaturedetail.sigdetsignaturetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 9 on a signature-detail subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetSignedDataResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any access that carries arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always 9, whatever subject it is applied to.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(9)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetSignedData"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' sigdetSignedData lowercased under the office.signaturedetail. prefix.
            Return "office.signaturedetail.sigdetsigneddata"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 7 on a signature-detail subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetVertResolutionResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True only when no parameters are supplied.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always 7; the accessor holds the same result object that is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(7)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetVertResolution"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' sigdetVertResolution becomes sigdetvertresolution under the shared prefix.
            Return "office.signaturedetail.sigdetvertresolution"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 4 on a signature-detail subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class sigdetWindowsVersionResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureDetailType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the bare, argument-free access is handled.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always 4, independent of scope, context and subject.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(4)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigdetWindowsVersion"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' sigdetWindowsVersion lowercased under the office.signaturedetail. prefix.
            Return "office.signaturedetail.sigdetwindowsversion"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Turns an OfficeType subject into an OfficeSignatureDetailType result, which is the subject type
''' that the fourteen signature-detail constant resolvers declare.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SignatureDetailResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' This is the one action in the file registered with None rather than ReadOnly.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            ' Unlike its siblings, the subject here is OfficeType.Id and the result is
            ' OfficeSignatureDetailType.Id, so this action moves a value from the Office type to
            ' the detail type.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeSignatureDetailType.Id)
        End Sub

        ''' <summary>
        ''' As elsewhere, only a zero-parameter access is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Creates a new Result on each call and sets only its TypeId. No value is assigned, so the
        ''' result carries the detail type id and nothing else.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res As New Result
            res.TypeId = OfficeSignatureDetailType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SignatureDetail"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeSignatureDetailType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This id is the common prefix of all fourteen signature-detail resolver ids, e.g.
            ' office.signaturedetail.sigdethashalgorithm.
            Return "office.signaturedetail"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The only image key in this file that is not constant.
            Return "signaturedetail"
        End Get
    End Property
End Class

''' <summary>
''' Returns the fixed integer 3 on a signature-line-image subject. It is the only resolver here
''' whose subject is OfficeSignatureLineImageType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class siglnimgSignedInvalidResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(action_noparam)
    End Sub

    Class action_noparam
        Inherits ElementResolverAction
  
        Sub New(attributes As ResolverActionAttributes)
            ' The subject OfficeSignatureLineImageType.Id must match SubjectTypeIds below; the
            ' result is an integer as elsewhere.
            MyBase.New("noparam", attributes, OfficeSignatureLineImageType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any access with parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always 3, regardless of which signature-line image is the subject.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "siglnimgSignedInvalid"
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
            ' This Id uses the office.signaturelineimage. prefix instead of
            ' office.signaturedetail., followed by siglnimgSignedInvalid lowercased.
            Return "office.signaturelineimage.siglnimgsignedinvalid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class
