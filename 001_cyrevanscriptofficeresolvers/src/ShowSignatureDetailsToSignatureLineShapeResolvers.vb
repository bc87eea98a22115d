' Exposes Office signature members to the script engine as element resolvers, one class per
' member, each exported through MEF under the IElementResolver contract. Each resolver declares in
' InitializeMetadata a single nested action carrying its argument list, and reports its name, the
' subject type it applies to and the type it yields. When a script step follows a value whose
' TypeId matches, the action's CanHandle accepts it. Execute then reads the underlying object from
' the previous step, calls the method or gets or sets the property, and stores a typed result back
' on the accessor. The accessor is marked resolved before the result is returned.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


#Region " ShowSignatureDetails Resolver"
''' <summary>
''' The Export attribute lets a MEF container that imports IElementResolver find this class, which
''' it builds through the public parameterless constructor below; the same pattern repeats for every
''' resolver in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowSignatureDetailsResolver
    Inherits AbstractOfficeResolver
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Builds the single action this resolver offers and lists its six arguments in the same
    ''' positional order Execute later reads them as param1 through param6.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_signatureprovider_showsignaturedetails As New action_signatureprovider_showsignaturedetails(0)
        ' ParentWindow is typed only as ObjectType, so the metadata puts no narrower type on what
        ' the script passes for it.
        Dim elementresolverparameter1 As New ElementResolverParameter("ParentWindow", ObjectType.Id, False)
        action_signatureprovider_showsignaturedetails.Add(elementresolverparameter1)
        Dim elementresolverparameter2 As New ElementResolverParameter("psigsetup", OfficeSignatureSetupType.Id, False)
        action_signatureprovider_showsignaturedetails.Add(elementresolverparameter2)
        Dim elementresolverparameter3 As New ElementResolverParameter("psiginfo", OfficeSignatureInfoType.Id, False)
        action_signatureprovider_showsignaturedetails.Add(elementresolverparameter3)
        Dim elementresolverparameter4 As New ElementResolverParameter("XmlDsigStream", ObjectType.Id, False)
        action_signatureprovider_showsignaturedetails.Add(elementresolverparameter4)
        Dim elementresolverparameter5 As New ElementResolverParameter("pcontverres", OfficeContentVerificationResultsType.Id, False)
        action_signatureprovider_showsignaturedetails.Add(elementresolverparameter5)
        ' Reordering these Add calls would not change Execute, which always passes param1..param6
        ' in fixed order, so the declared names would then describe the wrong positions.
        Dim elementresolverparameter6 As New ElementResolverParameter("pcertverres", OfficeCertificateVerificationResultsType.Id, False)
        action_signatureprovider_showsignaturedetails.Add(elementresolverparameter6)
        ' Only actions added to _actions are part of this resolver's metadata; an action built
        ' here but not added is never offered.
        _actions.Add(action_signatureprovider_showsignaturedetails)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowSignatureDetails"
        End Get
    End Property
    ''' <summary>
    ''' Matches the subject type passed to the action's base constructor and the TypeId tested in
    ''' CanHandle; the three must be changed together.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureProviderType.Id
        End Get
    End Property
    ''' <summary>
    ''' EmptyType marks a call made for its side effect, with nothing returned to the script.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    ''' <summary>
    ''' The shared Id lets other code name this resolver without an instance, and TypeId below
    ''' returns the same string for an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.showsignaturedetails"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showsignaturedetails"
        End Get
    End Property
    ''' <summary>
    ''' Nested action that performs the actual ShowSignatureDetails call once the resolver has been
    ''' selected for a step.
    ''' </summary>
    Public Class action_signatureprovider_showsignaturedetails
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the subject name, the attributes given by InitializeMetadata, the subject
            ' type and the result type, mirroring the resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("signatureprovider", attributes, OfficeSignatureProviderType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts the step only when the value produced by the previous step carries the
            ' signature provider type id; any other type falls through to False.
            If accessor.prev.result.TypeId = OfficeSignatureProviderType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The object wrapped in the previous step's result is the target of the call.
            Dim lhsobj = accessor.prev.result.Obj
            ' Each raw accessor parameter goes through ParseAccessorParam before use, and the six
            ' calls line up with the six parameters declared in InitializeMetadata.
            Dim lhsparam1 = ParseAccessorParam(accessor.param1)
            Dim lhsparam2 = ParseAccessorParam(accessor.param2)
            Dim lhsparam3 = ParseAccessorParam(accessor.param3)
            Dim lhsparam4 = ParseAccessorParam(accessor.param4)
            Dim lhsparam5 = ParseAccessorParam(accessor.param5)
            Dim lhsparam6 = ParseAccessorParam(accessor.param6)
            ' Arguments are passed strictly by position, so param1 always lands in the first slot
            ' regardless of its declared name.
            lhsobj.ShowSignatureDetails(lhsparam1, lhsparam2, lhsparam3, lhsparam4, lhsparam5, lhsparam6)
            ' The call's own return value, if any, is discarded and replaced by an empty result
            ' matching ResultTypeIds.
            accessor.result = EmptyType.Result()
            ' Setting resolved tells the caller this step was handled; the result object is also
            ' returned directly.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region " ShowSignatureSetup Resolver"
''' <summary>
''' Resolver for ShowSignatureSetup on a signature provider, the two-argument subset of the details
''' resolver above.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowSignatureSetupResolver
    Inherits AbstractOfficeResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        ' Declares only ParentWindow and psigsetup, which Execute reads as param1 and param2.
        Dim action_signatureprovider_showsignaturesetup As New action_signatureprovider_showsignaturesetup(0)
        Dim elementresolverparameter1 As New ElementResolverParameter("ParentWindow", ObjectType.Id, False)
        action_signatureprovider_showsignaturesetup.Add(elementresolverparameter1)
        Dim elementresolverparameter2 As New ElementResolverParameter("psigsetup", OfficeSignatureSetupType.Id, False)
        action_signatureprovider_showsignaturesetup.Add(elementresolverparameter2)
        _actions.Add(action_signatureprovider_showsignaturesetup)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowSignatureSetup"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureProviderType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.showsignaturesetup"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showsignaturesetup"
        End Get
    End Property
    Public Class action_signatureprovider_showsignaturesetup
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureprovider", attributes, OfficeSignatureProviderType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureProviderType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim lhsobj = accessor.prev.result.Obj
            Dim lhsparam1 = ParseAccessorParam(accessor.param1)
            Dim lhsparam2 = ParseAccessorParam(accessor.param2)
            ' Only param1 and param2 are parsed, so any further accessor parameters are ignored
            ' for this call.
            lhsobj.ShowSignatureSetup(lhsparam1, lhsparam2)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region " ShowSignaturesPane Resolver"
''' <summary>
''' Resolver for the ShowSignaturesPane property of a signature set, which can be both read and
''' assigned from a script.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowSignaturesPaneResolver
    Inherits AbstractOfficeResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim action_signatureset_showsignaturespane As New action_signatureset_showsignaturespane(0)
        _actions.Add(action_signatureset_showsignaturespane)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowSignaturesPane"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureSetType.Id
        End Get
    End Property
    ''' <summary>
    ''' The property value is surfaced as a Boolean, so both branches of Execute work in
    ''' BooleanType.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.showsignaturespane"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showsignaturespane"
        End Get
    End Property
    Public Class action_signatureset_showsignaturespane
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject here is a signature set rather than a provider, and the result type is
            ' Boolean.
            MyBase.New("signatureset", attributes, OfficeSignatureSetType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureSetType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The same action serves reads and writes; isSettingValue picks the assignment branch,
            ' and otherwise the current value is read.
            If accessor.isSettingValue = True Then
                ' The Boolean from the script is turned into text before assignment; for example a
                ' script value of True becomes the string "True", which is then passed through
                ' UndoubleQuotes and assigned to the property.
                Dim newvalue = UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim lhsobj = accessor.prev.result.Obj
                lhsobj.ShowSignaturesPane = newvalue
                ' On assignment the result stays the previous step's value, so the step resolves
                ' to the signature set itself rather than to the new Boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim lhsobj = accessor.prev.result.Obj
                Dim rhsobj = lhsobj.ShowSignaturesPane
                ' On read the raw property value is wrapped as a Boolean result so later steps see
                ' BooleanType.
                accessor.result = BooleanType.Result(rhsobj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region " ShowSignDate Resolver"
''' <summary>
''' Resolver for the ShowSignDate property of a signature setup, using the same read and write
''' pattern as ShowSignaturesPane.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowSignDateResolver
    Inherits AbstractOfficeResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim action_signaturesetup_showsigndate As New action_signaturesetup_showsigndate(0)
        _actions.Add(action_signaturesetup_showsigndate)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowSignDate"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureSetupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.showsigndate"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showsigndate"
        End Get
    End Property
    Public Class action_signaturesetup_showsigndate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signaturesetup", attributes, OfficeSignatureSetupType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureSetupType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Assignment converts the Boolean to text first, exactly as in the signatures pane
            ' resolver; a False value reaches the property as the string "False" after
            ' UndoubleQuotes.
            If accessor.isSettingValue = True Then
                Dim newvalue = UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim lhsobj = accessor.prev.result.Obj
                lhsobj.ShowSignDate = newvalue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim lhsobj = accessor.prev.result.Obj
                Dim rhsobj = lhsobj.ShowSignDate
                ' The getter wraps whatever ShowSignDate returns as a Boolean result.
                accessor.result = BooleanType.Result(rhsobj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region " ShowSigningCeremony Resolver"
''' <summary>
''' Resolver for ShowSigningCeremony on a signature provider, taking the first three of the
''' arguments used by ShowSignatureDetails.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowSigningCeremonyResolver
    Inherits AbstractOfficeResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim action_signatureprovider_showsigningceremony As New action_signatureprovider_showsigningceremony(0)
        ' ParentWindow, psigsetup and psiginfo are declared in the order Execute passes them as
        ' param1 to param3.
        Dim elementresolverparameter1 As New ElementResolverParameter("ParentWindow", ObjectType.Id, False)
        action_signatureprovider_showsigningceremony.Add(elementresolverparameter1)
        Dim elementresolverparameter2 As New ElementResolverParameter("psigsetup", OfficeSignatureSetupType.Id, False)
        action_signatureprovider_showsigningceremony.Add(elementresolverparameter2)
        Dim elementresolverparameter3 As New ElementResolverParameter("psiginfo", OfficeSignatureInfoType.Id, False)
        action_signatureprovider_showsigningceremony.Add(elementresolverparameter3)
        _actions.Add(action_signatureprovider_showsigningceremony)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowSigningCeremony"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureProviderType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.showsigningceremony"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showsigningceremony"
        End Get
    End Property
    Public Class action_signatureprovider_showsigningceremony
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureprovider", attributes, OfficeSignatureProviderType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureProviderType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim lhsobj = accessor.prev.result.Obj
            Dim lhsparam1 = ParseAccessorParam(accessor.param1)
            Dim lhsparam2 = ParseAccessorParam(accessor.param2)
            Dim lhsparam3 = ParseAccessorParam(accessor.param3)
            ' The call is made for its effect only; the step then resolves to an empty result.
            lhsobj.ShowSigningCeremony(lhsparam1, lhsparam2, lhsparam3)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region " SignatureComment Resolver"
''' <summary>
''' Resolver for the SignatureComment property of a signature info object, readable and writable as
''' a string.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class SignatureCommentResolver
    Inherits AbstractOfficeResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim action_signatureinfo_signaturecomment As New action_signatureinfo_signaturecomment(0)
        _actions.Add(action_signatureinfo_signaturecomment)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SignatureComment"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureInfoType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.signaturecomment"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "signaturecomment"
        End Get
    End Property
    Public Class action_signatureinfo_signaturecomment
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureInfoType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Unlike the Boolean resolvers, the new value is taken from StrVal directly with no
            ' CStr step.
            If accessor.isSettingValue = True Then
                ' The script's string passes through UndoubleQuotes before it is assigned as the
                ' comment.
                Dim newvalue = UndoubleQuotes(accessor.value.StrVal)
                Dim lhsobj = accessor.prev.result.Obj
                lhsobj.SignatureComment = newvalue
                ' After a write the step keeps the signature info object as its result, so a
                ' script can continue from it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim lhsobj = accessor.prev.result.Obj
                Dim rhsobj = lhsobj.SignatureComment
                ' The read value is forced through CStr so the result is always built as a
                ' StringType result.
                accessor.result = StringType.Result(CStr(rhsobj))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region " SignatureImage Resolver"
''' <summary>
''' Resolver for the SignatureImage property of a signature info object, exposed as a plain object
''' in both directions.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class SignatureImageResolver
    Inherits AbstractOfficeResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim action_signatureinfo_signatureimage As New action_signatureinfo_signatureimage(0)
        _actions.Add(action_signatureinfo_signatureimage)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SignatureImage"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureInfoType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.signatureimage"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "signatureimage"
        End Get
    End Property
    Public Class action_signatureinfo_signatureimage
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Result type ObjectType means the image is handed to the script without conversion to
            ' a more specific script type.
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureInfoType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                ' AnyVal is passed through unconverted, so SignatureImage is assigned the
                ' object the script supplied.
                Dim newvalue = accessor.value.AnyVal
                Dim lhsobj = accessor.prev.result.Obj
                lhsobj.SignatureImage = newvalue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim lhsobj = accessor.prev.result.Obj
                Dim rhsobj = lhsobj.SignatureImage
                ' Whatever SignatureImage returns is wrapped as an object result unchanged.
                accessor.result = ObjectType.Result(rhsobj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region " SignatureLineShape Resolver"
''' <summary>
''' Resolver for SignatureLineShape on a signature object, exposed only as a value that is read.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class SignatureLineShapeResolver
    Inherits AbstractOfficeResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim action_signature_signaturelineshape As New action_signature_signaturelineshape(0)
        _actions.Add(action_signature_signaturelineshape)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SignatureLineShape"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.signaturelineshape"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "signaturelineshape"
        End Get
    End Property
    Public Class action_signature_signaturelineshape
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject here is a single signature, so CanHandle below tests for the signature
            ' type id, not the signature set or info types.
            MyBase.New("signature", attributes, OfficeSignatureType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute has no isSettingValue branch, so every use of this step reads the property and
        ''' wraps it as an object result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim lhsobj = accessor.prev.result.Obj
            Dim rhsobj = lhsobj.SignatureLineShape
            accessor.result = ObjectType.Result(rhsobj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region
