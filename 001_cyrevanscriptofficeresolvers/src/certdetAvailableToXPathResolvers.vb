' Defines MEF-exported element resolvers that let a script step from an Office-related value to a
' string member, to a certificate type, or to a named integer constant. Each resolver adds its
' nested action objects to the inherited _actions list in InitializeMetadata. When an action is
' tried, CanHandle decides whether it fits the current accessor, and Execute writes a result onto
' the accessor and marks it resolved. Three resolvers read a string member
' (WorkspaceLastChangedBy, XML, XPath) from the object produced by the previous step. Two turn an
' Office subject into a result that carries only a certificate-detail or verification-results type
' id. The remaining ten return fixed integers under those two types.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' Export publishes the class to a MEF composition container under the IElementResolver contract.
''' The resolver is obtained by import rather than by direct construction, so removing the attribute
''' hides it from any container that discovers parts by that contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WorkspaceLastChangedByResolver

    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' Creates this resolver's only action and appends it to the inherited _actions list. The
    ''' attributes value here is 0, while the constant resolvers further down pass
    ''' ResolverActionAttributes.DEFAULT_CONST.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_sync As New action_sync_workspacelastchangedby(0)
        _actions.Add(action_sync)
    End Sub

    ''' <summary>
    ''' This action applies when the previous step produced a sync object. It yields that object's
    ''' WorkspaceLastChangedBy value as a string result.
    ''' </summary>
    Public Class action_sync_workspacelastchangedby
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The third and fourth arguments are the accepted subject type id and the produced
            ' result type id. They equal the enclosing resolver's SubjectTypeIds and
            ' ResultTypeIds, so a change to one pair needs the same change to the other.
            MyBase.New("sync", attributes, OfficeSyncType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the accessor only when the previous result carries the sync type id. Parameters
        ''' are not examined, so the decision rests on the subject type alone.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSyncType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj is the raw object held by the previous result. The member read below is looked
            ' up on that object, so it relies on CanHandle having admitted only sync-typed
            ' results.
            Dim Obj = accessor.prev.result.Obj

            Dim __co = Obj.WorkspaceLastChangedBy
            ' StringType.Result wraps the member value as a string-typed result. Storing it on the
            ' accessor and setting resolved means the caller can take the value from the accessor
            ' as well as from the return value.
            accessor.result = StringType.Result(__co)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "WorkspaceLastChangedBy"
        End Get
    End Property

    ''' <summary>
    ''' Names the single subject type this resolver serves; it is the same id the action compares
    ''' against in CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSyncType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can refer to this resolver's identifier without holding an instance.
    ''' TypeId returns the same string, keeping the type-level and instance-level identifiers equal.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.workspacelastchangedby"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The lowercased Name, unlike the constant resolvers, which all report "constant".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "workspacelastchangedby"
        End Get
    End Property

End Class
''' <summary>
''' Resolves XML for two subject kinds, custom XML nodes and custom XML parts, by registering one
''' action per kind under a single resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XMLResolver

    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' Both actions are added, node first and then part. Each action's CanHandle admits only its
    ''' own subject type id, so for a given previous result at most one of the two matches.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_customxmlnode_xml As New action_customxmlnode_xml(0)
        _actions.Add(action_customxmlnode_xml)
        Dim action_customxmlpart_xml As New action_customxmlpart_xml(0)
        _actions.Add(action_customxmlpart_xml)
    End Sub

    ''' <summary>
    ''' Handles the node case. Its action name "customxmlnode" and its subject type id are what
    ''' distinguish it from the part action, whose body is otherwise the same.
    ''' </summary>
    Public Class action_customxmlnode_xml
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A part result fails this check and falls to the part action instead.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim Obj = accessor.prev.result.Obj

            ' Reads XML from the node object and returns it as a string result.
            Dim __co = Obj.XML
            accessor.result = StringType.Result(__co)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Part counterpart of the node action above. The two Execute bodies are identical, so a change
    ''' to how XML is read or wrapped needs to be made in both.
    ''' </summary>
    Public Class action_customxmlpart_xml
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only custom XML part results pass. A node result is left to the node action, which
            ' was registered earlier.
            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim Obj = accessor.prev.result.Obj

            Dim __co = Obj.XML
            accessor.result = StringType.Result(__co)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XML"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the two subject ids with a comma, giving the node id, then a comma, then the
            ' part id. This lets one resolver advertise both subjects, in the same order the
            ' actions are added in InitializeMetadata.
            Return OfficeCustomXMLNodeType.Id & "," & OfficeCustomXMLPartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Distinct from "office.xpath", even though both resolvers accept custom XML nodes.
            Return "office.xml"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xml"
        End Get
    End Property

End Class
''' <summary>
''' Resolves XPath as a string for custom XML node subjects only. Unlike XMLResolver it has no part
''' action, and its SubjectTypeIds lists the node id alone.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XPathResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_customxmlnode_xpath As New action_customxmlnode_xpath(0)
        _actions.Add(action_customxmlnode_xpath)
    End Sub

    Public Class action_customxmlnode_xpath
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Reuses the action name "customxmlnode" from XMLResolver's node action. The two
            ' actions sit in resolvers with different Id and Name values.
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A custom XML part result is not accepted here, in line with the single id in
            ' SubjectTypeIds.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim Obj = accessor.prev.result.Obj

            ' Reads the XPath member of the node object produced by the previous step and wraps it
            ' as a string.
            Dim __co = Obj.XPath
            accessor.result = StringType.Result(__co)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XPath"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Only the node type, so a part subject has no XPath resolver in this set.
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.xpath"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xpath"
        End Get
    End Property

End Class
''' <summary>
''' First of five constant resolvers under the certificate-detail type. Each returns a fixed integer
''' and needs no object, because its Execute never reads accessor.prev.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class certdetAvailableResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Passes ResolverActionAttributes.DEFAULT_CONST rather than the 0 used by the member and
        ' type-step actions. Every constant resolver in this set does the same.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.DEFAULT_CONST)
        _actions.Add(action_noparam)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the certificate-detail type and the result is an integer, matching
            ' SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, OfficeCertificateDetailType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Applies whenever the accessor carries no parameters. Unlike the member actions, this
            ' one does not compare the previous result's TypeId, so with arguments it declines and
            ' without them it accepts regardless of subject.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Always yields integer 0. In the certificate-detail group the five resolvers use 0 to
            ' 4, each once: Available 0, Subject 1, Issuer 2, ExpirationDate 3, Thumbprint 4.
            Dim result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name keeps its mixed case, while Id below uses the lowercased form after the group
            ' prefix.
            Return "certdetAvailable"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCertificateDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Constant ids nest under "office.certificatedetail", the id returned by
            ' CertificateDetailResolver, followed by the lowercased Name.
            Return "office.certificatedetail.certdetavailable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Every constant resolver reports "constant" here instead of a key derived from its
            ' own name.
            Return "constant"
        End Get
    End Property

End Class
''' <summary>
''' Constant resolver for the certificate-detail subject that returns integer 3.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class certdetExpirationDateResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Same single no-parameter action shape as the other certdet constants, differing only in
        ' the value returned.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.DEFAULT_CONST)
        _actions.Add(action_noparam)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeCertificateDetailType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Zero parameters is the only condition; the subject type is not tested here.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed value 3, independent of any input. Changing it changes what every script sees
            ' for certdetExpirationDate.
            Dim result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "certdetExpirationDate"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCertificateDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Group prefix plus the lowercased Name, following the pattern of the other certdet
            ' ids.
            Return "office.certificatedetail.certdetexpirationdate"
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

End Class
''' <summary>
''' Constant resolver for the certificate-detail subject that returns integer 2.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class certdetIssuerResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.DEFAULT_CONST)
        _actions.Add(action_noparam)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeCertificateDetailType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts any zero-parameter accessor; the previous result is not inspected.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed value 2, with no object read and no lookup.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "certdetIssuer"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCertificateDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Unique within the certificate-detail group, so it does not clash with the other
            ' certdet constants.
            Return "office.certificatedetail.certdetissuer"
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

End Class
''' <summary>
''' Constant resolver that returns integer 1. Despite the word "Subject" in its name, it is one of
''' the certdet constants and is unrelated to the SubjectTypeIds property.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class certdetSubjectResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.DEFAULT_CONST)
        _actions.Add(action_noparam)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeCertificateDetailType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Same zero-parameter test as the other constants.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed value 1; the result is built fresh on each call by IntegerType.Result.
            Dim result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "certdetSubject"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The certificate-detail type is the subject it attaches to, not the meaning of its
            ' name.
            Return OfficeCertificateDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.certificatedetail.certdetsubject"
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

End Class
''' <summary>
''' Constant resolver for the certificate-detail subject that returns integer 4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class certdetThumbprintResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.DEFAULT_CONST)
        _actions.Add(action_noparam)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeCertificateDetailType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' No type or parameter-value checks, only that the parameter count is zero.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed value 4, the same number certverresInvalid returns. The two are separate
            ' resolvers with different Id strings and subject types, so they are told apart by id
            ' rather than by value.
            Dim result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "certdetThumbprint"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCertificateDetailType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The last of the five certificate-detail ids; the group prefix matches
            ' CertificateDetailResolver.Id.
            Return "office.certificatedetail.certdetthumbprint"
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

End Class
''' <summary>
''' Steps from the general Office type to the certificate-detail type, giving scripts a subject to
''' which the certdet constants above attach.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class CertificateDetailResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Uses attributes 0, like the member resolvers, rather than DEFAULT_CONST, because it
        ' yields a typed subject and not a constant.
        Dim action_noparam As New action_noparam(0)
        _actions.Add(action_noparam)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is OfficeType and the result is OfficeCertificateDetailType, so this
            ' action changes the type of the chain rather than reading a member.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeCertificateDetailType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts any zero-parameter accessor without checking that the previous result is
            ' actually Office-typed.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Builds an empty Result and sets only its TypeId, with no object attached. This is
            ' enough for the next step, because the certdet constant actions never read the
            ' previous result's Obj.
            Dim result = New Result()
            result.TypeId = OfficeCertificateDetailType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CertificateDetail"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeCertificateDetailType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Serves as the prefix of the five certdet constant ids, so renaming it should be
            ' matched in those ids.
            Return "office.certificatedetail"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "certificatedetail"
        End Get
    End Property

End Class
''' <summary>
''' Steps from the general Office type to the certificate-verification-results type that the
''' certverres constants use as their subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class CertificateVerificationResultsEnumResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(0)
        _actions.Add(action_noparam)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Mirrors CertificateDetailResolver's action, with
            ' OfficeCertificateVerificationResultsType as the result type.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeCertificateVerificationResultsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only the type id is set, as in CertificateDetailResolver. This Id ends in "enum",
            ' while the constants below nest under "office.certificateverificationresults" without
            ' that suffix.
            Dim result = New Result()
            result.TypeId = OfficeCertificateVerificationResultsType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CertificateVerificationResultsEnum"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' ResultTypeIds here equals the SubjectTypeIds of each certverres resolver, which is
            ' what lets those constants follow this step.
            Return OfficeCertificateVerificationResultsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.certificateverificationresultsenum"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "certificateverificationresultsenum"
        End Get
    End Property

End Class
''' <summary>
''' First of five constant resolvers under the verification-results type; like the certdet group,
''' each ignores the previous object.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class certverresErrorResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' The DEFAULT_CONST attributes go with the "constant" image key that this class reports.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.DEFAULT_CONST)
        _actions.Add(action_noparam)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the verification-results type and the result is an integer.
            MyBase.New("noparam", attributes, OfficeCertificateVerificationResultsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The only test is an empty parameter list.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed value 0. The verification-results group uses 0, 4, 5, 6 and 7, each once:
            ' Error 0, Invalid 4, Expired 5, Revoked 6, Untrusted 7.
            Dim result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "certverresError"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCertificateVerificationResultsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Verification constants share the prefix "office.certificateverificationresults."
            ' followed by the lowercased Name.
            Return "office.certificateverificationresults.certverreserror"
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

End Class
''' <summary>
''' Constant resolver under the verification-results type that returns integer 5.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class certverresExpiredResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.DEFAULT_CONST)
        _actions.Add(action_noparam)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeCertificateVerificationResultsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts regardless of subject as long as no parameters are given.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed value 5, produced without touching accessor.prev.
            Dim result = IntegerType.Result(5)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "certverresExpired"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCertificateVerificationResultsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Same group prefix as the other certverres ids.
            Return "office.certificateverificationresults.certverresexpired"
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

End Class
''' <summary>
''' Constant resolver under the verification-results type that returns integer 4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class certverresInvalidResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.DEFAULT_CONST)
        _actions.Add(action_noparam)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeCertificateVerificationResultsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Zero parameters is sufficient for this action to accept.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed value 4, the same number as certdetThumbprint but in the verification-results
            ' group.
            Dim result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "certverresInvalid"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCertificateVerificationResultsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Distinguishes this constant from certdetThumbprint, which returns the same integer
            ' under a different prefix.
            Return "office.certificateverificationresults.certverresinvalid"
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

End Class
''' <summary>
''' Constant resolver under the verification-results type that returns integer 6.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class certverresRevokedResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.DEFAULT_CONST)
        _actions.Add(action_noparam)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeCertificateVerificationResultsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' No subject comparison is made, only the zero-parameter check.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed value 6, returned on each call.
            Dim result = IntegerType.Result(6)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "certverresRevoked"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The verification-results subject, which CertificateVerificationResultsEnumResolver
            ' produces.
            Return OfficeCertificateVerificationResultsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.certificateverificationresults.certverresrevoked"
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

End Class
''' <summary>
''' Last constant resolver, under the verification-results type, returning integer 7.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class certverresUntrustedResolver

    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.DEFAULT_CONST)
        _actions.Add(action_noparam)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeCertificateVerificationResultsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts any accessor with no parameters, like the other nine constants.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed value 7, the highest number in the verification-results group.
            Dim result = IntegerType.Result(7)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "certverresUntrusted"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCertificateVerificationResultsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Group prefix plus the lowercased Name. The id must stay unique among exported
            ' resolvers, because the class is known by this string and by TypeId.
            Return "office.certificateverificationresults.certverresuntrusted"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Same shared "constant" key as the other constant resolvers.
            Return "constant"
        End Get
    End Property

End Class
