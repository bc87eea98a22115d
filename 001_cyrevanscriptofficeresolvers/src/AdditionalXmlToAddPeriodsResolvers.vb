' Exposes five Office object members (AdditionalXml, AddNamespace, AddNode,
' AddNonVisibleSignature, AddPeriods) as script resolvers. Each resolver is exported through MEF
' as an IElementResolver. It describes itself by its name, subject and result type ids, its own Id
' and an image key, and InitializeMetadata adds one nested action with its declared parameters to
' _actions. At run time the action's CanHandle checks that the previous element in the chain
' produced the expected Office type. Execute then calls the same-named member on
' accessor.prev.result.Obj with arguments converted by ScriptUtils, stores the outcome in
' accessor.result and sets accessor.resolved.
Option Explicit On

Imports System.ComponentModel.Composition

Imports cyrevan.script.common

#Region "Actions List"

#Region "Addins"
''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so
''' composition that imports that contract can find it; without the attribute the resolver would not
''' be discovered.
''' </summary>
<[Export](GetType(IElementResolver))> _
Public Class AdditionalXmlResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the single action for this resolver with no parameters, so the same action serves
    ''' both reading and assigning the property, told apart later by accessor.isSettingValue.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actionQuoteCharacters As New action_signaturesetup_additionalxml(0)
        _actions.Add(actionQuoteCharacters)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AdditionalXml"
        End Get
    End Property

    ''' <summary>
    ''' The resolver applies only when the preceding element is a signature setup value, which is
    ''' the same type id that CanHandle compares against.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureSetupType.Id
        End Get
    End Property

    ''' <summary>
    ''' Advertised result for the read case; on assignment Execute hands back the subject instead.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; Shadows hides any Id inherited from the
    ''' base class, and TypeId below returns this same value so the shared and instance ids stay
    ''' equal.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "office.additionalxml"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "additionalxml"
        End Get
    End Property

#Region "Actions"

    ''' <summary>
    ''' Nested action holding the run-time behaviour: CanHandle decides whether it applies to the
    ''' current element and Execute performs the read or the write.
    ''' </summary>
    Public Class action_signaturesetup_additionalxml
        Inherits ElementResolverAction


        ''' <summary>
        ''' Passes a lower-case subject name, the attributes value, and the same subject and result
        ''' type ids the outer resolver advertises.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signaturesetup", attributes, OfficeSignatureSetupType.Id, StringType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                            , ByVal scope As Scope _
                                            , ByVal context As ElementContext _
                                            , ByVal accessor As ElementAccessor) As Boolean

            ' Only the type id of the previous element's result is tested: a prior result whose
            ' TypeId is OfficeSignatureSetupType.Id returns True, while a StringType result
            ' returns False.
            If accessor.prev.result.TypeId = OfficeSignatureSetupType.Id Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                                            , ByVal scope As Scope _
                                            , ByVal context As ElementContext _
                                            , ByVal accessor As ElementAccessor) As Object

            ' Assignment path: the script supplied a value, so it is written to the object rather
            ' than read from it.
            If accessor.isSettingValue Then
                ' The raw script string goes through ScriptUtils.UndoubleQuotes before assignment,
                ' so what is stored is that helper's output, not the literal token text.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.AdditionalXml = val
                ' After an assignment the result is the subject itself rather than a string, so
                ' any following element in the chain still operates on the same signature setup
                ' object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = (obj.AdditionalXml)
                ' Read path: the property value is converted with CStr and wrapped as a StringType
                ' result, matching ResultTypeIds.
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True

            End If

            ' Both branches set resolved to True, so once CanHandle has accepted the element this
            ' action reports success unless the property access itself throws.
            Return accessor.result

        End Function

    End Class

#End Region

End Class

<[Export](GetType(IElementResolver))> _
Public Class AddNamespaceResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Declares two string parameters in call order, Prefix then NamespaceURI; Execute reads them
    ''' back as param1 and param2 in that same order.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actionQuoteCharacters As New action_customxmlprefixmappings_addnamespace(0)
        Dim param0 As New ElementResolverParameter("Prefix", StringType.Id, False)
        actionQuoteCharacters.Add(param0)
        Dim param1 As New ElementResolverParameter("NamespaceURI", StringType.Id, False)
        actionQuoteCharacters.Add(param1)
        _actions.Add(actionQuoteCharacters)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AddNamespace"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Applies to prefix-mapping collections, the same type id CanHandle requires from the
            ' previous element.
            Return OfficeCustomXMLPrefixMappingsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "office.addnamespace"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "addnamespace"
        End Get
    End Property

#Region "Actions"

    Public Class action_customxmlprefixmappings_addnamespace
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlprefixmappings", attributes, OfficeCustomXMLPrefixMappingsType.Id, EmptyType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                            , ByVal scope As Scope _
                                            , ByVal context As ElementContext _
                                            , ByVal accessor As ElementAccessor) As Boolean

            ' Same gate as the other actions: only the previous result's type id is compared, here
            ' against OfficeCustomXMLPrefixMappingsType.Id.
            If accessor.prev.result.TypeId = OfficeCustomXMLPrefixMappingsType.Id Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                                            , ByVal scope As Scope _
                                            , ByVal context As ElementContext _
                                            , ByVal accessor As ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj
            ' Each argument is converted by ScriptUtils.ParseAccessorParam and passed by position,
            ' so param1 becomes the prefix and param2 the namespace URI.
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            obj.AddNamespace(arg1, arg2)
            ' The script receives an EmptyType result, consistent with ResultTypeIds, whatever
            ' AddNamespace does internally.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

End Class

<[Export](GetType(IElementResolver))> _
Public Class AddNodeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Declares six parameters in call order: a Parent node, three unnamed ObjectType values, a
    ''' NodeType value and a final unnamed ObjectType value; Execute forwards them positionally.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actionQuoteCharacters As New action_customxmlpart_addnode(0)
        Dim param0 As New ElementResolverParameter("Parent", OfficeCustomXMLNodeType.Id, False)
        actionQuoteCharacters.Add(param0)
        Dim param1 As New ElementResolverParameter("", ObjectType.Id, False)
        actionQuoteCharacters.Add(param1)
        Dim param2 As New ElementResolverParameter("", ObjectType.Id, False)
        actionQuoteCharacters.Add(param2)
        Dim param3 As New ElementResolverParameter("", ObjectType.Id, False)
        actionQuoteCharacters.Add(param3)
        Dim param4 As New ElementResolverParameter("NodeType", OfficeMsoCustomXMLNodeTypeType.Id, False)
        actionQuoteCharacters.Add(param4)
        Dim param5 As New ElementResolverParameter("", ObjectType.Id, False)
        actionQuoteCharacters.Add(param5)
        _actions.Add(actionQuoteCharacters)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AddNode"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCustomXMLPartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "office.addnode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "addnode"
        End Get
    End Property

#Region "Actions"

    Public Class action_customxmlpart_addnode
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type passed to the base is EmptyType, the same id the outer resolver
            ' advertises in ResultTypeIds.
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, EmptyType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                            , ByVal scope As Scope _
                                            , ByVal context As ElementContext _
                                            , ByVal accessor As ElementAccessor) As Boolean

            ' Accepts the element only when the previous result is a custom XML part; any other
            ' type id returns False.
            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                                            , ByVal scope As Scope _
                                            , ByVal context As ElementContext _
                                            , ByVal accessor As ElementAccessor) As Object

            ' Dispatches on argument count: a five-argument call takes this branch and a
            ' six-argument call takes the next. Any other count matches neither, so resolved keeps
            ' its prior value and whatever accessor.result already held is returned.
            If accessor.Has5Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                obj.AddNode(arg1, arg2, arg3, arg4, arg5)
                ' The custom XML part itself becomes the result, so the chain continues on that
                ' part after the node is added.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Identical to the branch above except that the sixth parsed argument is also
                ' passed, forwarding every declared parameter to AddNode.
                obj.AddNode(arg1, arg2, arg3, arg4, arg5, arg6)
                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class

#End Region

End Class

<[Export](GetType(IElementResolver))> _
Public Class AddNonVisibleSignatureResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionQuoteCharacters As New action_signatureset_addnonvisiblesignature(0)
        ' Declares one parameter, varSigProv, typed as ObjectType; Execute also accepts the call
        ' with no arguments at all.
        Dim param0 As New ElementResolverParameter("varSigProv", ObjectType.Id, False)
        actionQuoteCharacters.Add(param0)
        _actions.Add(actionQuoteCharacters)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AddNonVisibleSignature"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureSetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeSignatureType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "office.addnonvisiblesignature"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "addnonvisiblesignature"
        End Get
    End Property

#Region "Actions"

    Public Class action_signatureset_addnonvisiblesignature
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureset", attributes, OfficeSignatureSetType.Id, OfficeSignatureType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                            , ByVal scope As Scope _
                                            , ByVal context As ElementContext _
                                            , ByVal accessor As ElementAccessor) As Boolean

            ' The previous element must have produced a signature set; for example a signature
            ' setup result, with a different type id, makes this return False.
            If accessor.prev.result.TypeId = OfficeSignatureSetType.Id Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                                            , ByVal scope As Scope _
                                            , ByVal context As ElementContext _
                                            , ByVal accessor As ElementAccessor) As Object

            ' Supports two call shapes: with zero arguments AddNonVisibleSignature is called bare,
            ' and with one argument the parsed varSigProv value is forwarded.
            If accessor.Has0Params Then
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.AddNonVisibleSignature()
                ' The returned signature is wrapped as an OfficeSignatureType result, so later
                ' elements in the chain act on the new signature rather than the set.
                accessor.result = OfficeSignatureType.Result(val)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim val = obj.AddNonVisibleSignature(arg1)
                accessor.result = OfficeSignatureType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

#End Region

End Class

<[Export](GetType(IElementResolver))> _
Public Class AddPeriodsResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Declares no parameters, matching Execute, which calls AddPeriods with no arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actionQuoteCharacters As New action_textrange2_addperiods(0)
        _actions.Add(actionQuoteCharacters)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AddPeriods"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "office.addperiods"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "addperiods"
        End Get
    End Property

#Region "Actions"

    Public Class action_textrange2_addperiods
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, EmptyType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                            , ByVal scope As Scope _
                                            , ByVal context As ElementContext _
                                            , ByVal accessor As ElementAccessor) As Boolean

            ' Accepts only when the previous result's type id equals OfficeTextRange2Type.Id.
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                                            , ByVal scope As Scope _
                                            , ByVal context As ElementContext _
                                            , ByVal accessor As ElementAccessor) As Object

            ' AddPeriods runs on the text range produced by the previous element and its return
            ' value, if any, is not kept.
            Dim obj = accessor.prev.result.Obj
            obj.AddPeriods()
            ' The script sees an EmptyType result, so nothing further in the chain can operate on
            ' the text range through this result.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function


    End Class

#End Region

End Class

#End Region

#End Region
