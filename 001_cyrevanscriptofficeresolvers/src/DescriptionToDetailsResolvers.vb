' Three script resolvers are exported through MEF under IElementResolver. They answer the
' Description, DescriptionText and Details members on a set of Office object types. Each resolver
' fills the inherited _actions list with one nested action per subject type. Each action's
' CanHandle compares the type id of the previous step's result against the single type it serves.
' Execute then reads, or in some cases writes, the named property on the wrapped object held in
' accessor.prev.result.Obj. It stores the outcome back on the same accessor and marks it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

#Region "Description Resolver for *.Description"
''' <summary>
''' The Export attribute publishes this class under the IElementResolver contract, so a MEF
''' container composing that contract picks it up without explicit registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DescriptionResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Left empty so MEF can construct the export through a public parameterless constructor; the
    ''' action list is filled by the InitializeMetadata override, not here.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers nine actions, one per subject type, mirroring the nine type ids joined in
    ''' SubjectTypeIds; adding a type means touching both places so they keep listing the same set.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolver As New action_comaddin_description(0)
        _actions.Add(resolver)

        Dim resolver1 As New action_documentinspector_description(0)
        _actions.Add(resolver1)

        Dim resolver2 As New action_filedialogfilter_description(0)
        _actions.Add(resolver2)

        Dim resolver3 As New action_policyitem_description(0)
        _actions.Add(resolver3)

        Dim resolver4 As New action_serverpolicy_description(0)
        _actions.Add(resolver4)

        Dim resolver5 As New action_sharedworkspacelink_description(0)
        _actions.Add(resolver5)

        Dim resolver6 As New action_sharedworkspacetask_description(0)
        _actions.Add(resolver6)

        Dim resolver7 As New action_workflowtask_description(0)
        _actions.Add(resolver7)

        Dim resolver8 As New action_workflowtemplate_description(0)
        _actions.Add(resolver8)
    End Sub

    ''' <summary>
    ''' The member name this resolver answers to, matching the region heading *.Description.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Description"
        End Get
    End Property

    ''' <summary>
    ''' Joins the nine subject type ids with bare commas and no spaces, giving one string of the
    ''' form first,second,...,ninth in the same order as the actions registered above.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCOMAddInType.Id & "," & _
                   OfficeDocumentInspectorType.Id & "," & _
                   OfficeFileDialogFilterType.Id & "," & _
                   OfficePolicyItemType.Id & "," & _
                   OfficeServerPolicyType.Id & "," & _
                   OfficeSharedWorkspaceLinkType.Id & "," & _
                   OfficeSharedWorkspaceTaskType.Id & "," & _
                   OfficeWorkflowTaskType.Id & "," & _
                   OfficeWorkflowTemplateType.Id
        End Get
    End Property

    ''' <summary>
    ''' Declares only the string result type, although the set branches of the writable actions
    ''' below hand back the subject wrapper rather than a string.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can name this resolver's id without an instance; TypeId returns the
    ''' same value, so the two always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.description"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Single image key string; like Id it is a fixed literal and carries no per-action variation.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "description"
        End Get
    End Property

    ''' <summary>
    ''' Handles Description on COM add-ins and is one of the three actions in this resolver with
    ''' both a read and a write branch.
    ''' </summary>
    Public Class action_comaddin_description
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the base action a key, the attributes, the subject type it accepts and the
            ' result type it yields; the last two repeat what CanHandle and Execute rely on.
            MyBase.New("comaddin", attributes, OfficeCOMAddInType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' accessor.prev holds the step the member is applied to, so only a previous result
            ' whose TypeId equals the add-in type id exactly is accepted; any other type falls
            ' through to False.
            If accessor.prev.result.TypeId = OfficeCOMAddInType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue distinguishes an assignment to the member from a plain read; the two
            ' branches differ in what they leave in accessor.result.
            If accessor.isSettingValue Then
                ' The incoming value is taken in its string form and passed through
                ' ScriptUtils.UndoubleQuotes before it is stored, so the property receives that
                ' processed text rather than StrVal directly.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.Description = v
                ' After an assignment the step evaluates to the owning object's wrapper, not to
                ' the new string, so a following member in the chain still applies to the same
                ' add-in.
                accessor.result = accessor.prev.result
                ' Setting resolved tells the caller this accessor has been handled; both branches
                ' set it before returning.
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim aValue = obj.Description
                ' StringType.Result wraps the raw property value so the next step sees
                ' StringType.Id as the TypeId and the string handlers can match on it.
                accessor.result = StringType.Result(aValue)
                accessor.resolved = True
            End If
            ' Returns the same object just stored in accessor.result, so callers can use either
            ' the return value or the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only variant for the document inspector type.
    ''' </summary>
    Public Class action_documentinspector_description
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentinspector", attributes, OfficeDocumentInspectorType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeDocumentInspectorType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' There is no isSettingValue branch here, so whatever that flag holds, the action reads
        ''' Description and returns it wrapped as a string result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim aValue = obj.Description
            accessor.result = StringType.Result(aValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only variant for file dialog filters, built the same way as the document inspector
    ''' action.
    ''' </summary>
    Public Class action_filedialogfilter_description
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialogfilter", attributes, OfficeFileDialogFilterType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileDialogFilterType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads Description from the wrapped filter and stores the string result on the accessor;
        ''' the accessor itself carries the output, and the return value mirrors it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim aValue = obj.Description
            accessor.result = StringType.Result(aValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only variant for policy items.
    ''' </summary>
    Public Class action_policyitem_description
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("policyitem", attributes, OfficePolicyItemType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficePolicyItemType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim aValue = obj.Description
            accessor.result = StringType.Result(aValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only variant for server policies.
    ''' </summary>
    Public Class action_serverpolicy_description
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("serverpolicy", attributes, OfficeServerPolicyType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeServerPolicyType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim aValue = obj.Description
            accessor.result = StringType.Result(aValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read and write variant for shared workspace links; its set branch returns the link wrapper
    ''' so chaining continues on the link.
    ''' </summary>
    Public Class action_sharedworkspacelink_description
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacelink", attributes, OfficeSharedWorkspaceLinkType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinkType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                ' The assignment goes straight to the wrapped object; the accessor is only updated
                ' after the property has been assigned.
                obj.Description = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim aValue = obj.Description
                accessor.result = StringType.Result(aValue)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read and write variant for shared workspace tasks, identical in shape to the link action
    ''' apart from the accepted type id.
    ''' </summary>
    Public Class action_sharedworkspacetask_description
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTaskType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.Description = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim aValue = obj.Description
                accessor.result = StringType.Result(aValue)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only variant for workflow tasks.
    ''' </summary>
    Public Class action_workflowtask_description
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtask", attributes, OfficeWorkflowTaskType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeWorkflowTaskType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim aValue = obj.Description
            accessor.result = StringType.Result(aValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only variant for workflow templates, the last of the nine actions registered by
    ''' InitializeMetadata.
    ''' </summary>
    Public Class action_workflowtemplate_description
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtemplate", attributes, OfficeWorkflowTemplateType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeWorkflowTemplateType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim aValue = obj.Description
            accessor.result = StringType.Result(aValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region "DescriptionText Resolver for *.DescriptionText"
''' <summary>
''' Exported under the same IElementResolver contract as the Description resolver, but it answers
''' DescriptionText on four command bar types, and all four actions accept assignment.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DescriptionTextResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers four actions in the same order as the four ids joined in SubjectTypeIds below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolver As New action_commandbarbutton_descriptiontext(0)
        _actions.Add(resolver)

        Dim resolver1 As New action_commandbarcombobox_descriptiontext(0)
        _actions.Add(resolver1)

        Dim resolver2 As New action_commandbarcontrol_descriptiontext(0)
        _actions.Add(resolver2)

        Dim resolver3 As New action_commandbarpopup_descriptiontext(0)
        _actions.Add(resolver3)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DescriptionText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-joined list of the four command bar type ids, with no spaces between them.
            Return OfficeCommandBarButtonType.Id & "," & _
                   OfficeCommandBarComboBoxType.Id & "," & _
                   OfficeCommandBarControlType.Id & "," & _
                   OfficeCommandBarPopupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.descriptiontext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "descriptiontext"
        End Get
    End Property

    ''' <summary>
    ''' Read and write action for command bar buttons, reading and assigning DescriptionText rather
    ''' than Description.
    ''' </summary>
    Public Class action_commandbarbutton_descriptiontext
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' In the set branch the result is the button wrapper again, so an assignment does not
            ' turn the step into a string.
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.DescriptionText = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim aValue = obj.DescriptionText
                ' The read branch wraps DescriptionText as a string result, so its TypeId becomes
                ' StringType.Id for the next step.
                accessor.result = StringType.Result(aValue)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read and write pattern for command bar combo boxes; only the accepted type id differs
    ''' from the button action.
    ''' </summary>
    Public Class action_commandbarcombobox_descriptiontext
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.DescriptionText = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim aValue = obj.DescriptionText
                accessor.result = StringType.Result(aValue)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for the generic command bar control type; CanHandle still requires an exact
    ''' TypeId match, not a related command bar type.
    ''' </summary>
    Public Class action_commandbarcontrol_descriptiontext
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.DescriptionText = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim aValue = obj.DescriptionText
                accessor.result = StringType.Result(aValue)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for command bar popups, the fourth and last action of this resolver.
    ''' </summary>
    Public Class action_commandbarpopup_descriptiontext
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.DescriptionText = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim aValue = obj.DescriptionText
                accessor.result = StringType.Result(aValue)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region "Details Resolver for *.Details"
''' <summary>
''' Exported resolver for Details, with a single action on signatures whose result is a signature
''' info wrapper instead of a string.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DetailsResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Only one action is registered, matching the single id returned by SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolver As New action_signature_details(0)
        _actions.Add(resolver)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Details"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureType.Id
        End Get
    End Property

    ''' <summary>
    ''' The result type here is the signature info type, so a step resolved through this resolver is
    ''' typed for signature info handlers rather than string handlers.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeSignatureInfoType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.details"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "details"
        End Get
    End Property

    ''' <summary>
    ''' Read-only action: it exposes Details on a signature and has no assignment branch.
    ''' </summary>
    Public Class action_signature_details
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signature", attributes, OfficeSignatureType.Id, OfficeSignatureInfoType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads Details from the wrapped signature and does not consult isSettingValue, so an
        ''' assignment is handled as a read.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim aValue = obj.Details
            ' OfficeSignatureInfoType.Result wraps the value so that the next step's TypeId is the
            ' signature info type id declared in the constructor and in ResultTypeIds.
            accessor.result = OfficeSignatureInfoType.Result(aValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region
