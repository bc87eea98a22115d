' Two resolvers, each exported through MEF, let scripts read the Id of several Office object types
' and read or write the IndentLevel of a paragraph format object. Each resolver fills the
' inherited _actions list in InitializeMetadata with one nested action per subject type. It also
' advertises its supported subject and result types as comma-joined type ids. When a script step
' runs, an action's CanHandle compares the type id of the preceding step's result with its own
' subject type. Execute then reads the object held in that result, stores a wrapped value in
' accessor.result and sets accessor.resolved. Command bar subjects give integers, the other Id
' subjects give strings, and IndentLevel always gives an integer.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute makes this class discoverable as an IElementResolver, so any container
''' importing that contract picks it up without an explicit registration call.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class IdResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one action per subject type named in SubjectTypeIds, twelve in all, each built
    ''' with 0 as its attributes argument. Supporting another Id subject means adding both a nested
    ''' action class here and its type id to SubjectTypeIds, so the advertised list and the
    ''' registered actions stay in step.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbarbutton_id As New action_commandbarbutton_id(0)
        _actions.Add(action_commandbarbutton_id)
        Dim action_commandbarcombobox_id As New action_commandbarcombobox_id(0)
        _actions.Add(action_commandbarcombobox_id)
        Dim action_commandbarcontrol_id As New action_commandbarcontrol_id(0)
        _actions.Add(action_commandbarcontrol_id)
        Dim action_commandbarpopup_id As New action_commandbarpopup_id(0)
        _actions.Add(action_commandbarpopup_id)
        Dim action_customxmlpart_id As New action_customxmlpart_id(0)
        _actions.Add(action_customxmlpart_id)
        Dim action_iribboncontrol_id As New action_iribboncontrol_id(0)
        _actions.Add(action_iribboncontrol_id)
        Dim action_metaproperty_id As New action_metaproperty_id(0)
        _actions.Add(action_metaproperty_id)
        Dim action_policyitem_id As New action_policyitem_id(0)
        _actions.Add(action_policyitem_id)
        Dim action_serverpolicy_id As New action_serverpolicy_id(0)
        _actions.Add(action_serverpolicy_id)
        Dim action_signaturesetup_id As New action_signaturesetup_id(0)
        _actions.Add(action_signaturesetup_id)
        Dim action_workflowtask_id As New action_workflowtask_id(0)
        _actions.Add(action_workflowtask_id)
        Dim action_workflowtemplate_id As New action_workflowtemplate_id(0)
        _actions.Add(action_workflowtemplate_id)
    End Sub

    ''' <summary>
    ''' Name is a separate value from the shared Id below; the Id, not this Name, is what TypeId
    ''' returns.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Id"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Builds a single comma-separated string with no spaces from the twelve subject type
            ' ids, in the same order the actions are added in InitializeMetadata.
            Return OfficeCommandBarButtonType.Id + "," + OfficeCommandBarComboBoxType.Id + "," + OfficeCommandBarControlType.Id + "," + OfficeCommandBarPopupType.Id + "," + OfficeCustomXMLPartType.Id + "," + OfficeIRibbonControlType.Id + "," + OfficeMetaPropertyType.Id + "," + OfficePolicyItemType.Id + "," + OfficeServerPolicyType.Id + "," + OfficeSignatureSetupType.Id + "," + OfficeWorkflowTaskType.Id + "," + OfficeWorkflowTemplateType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Both result types are listed because the four command bar actions produce
            ' IntegerType results while the other eight produce StringType results.
            Return IntegerType.Id + "," + StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can refer to this resolver's type id without an instance; TypeId simply
    ''' forwards to it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.id"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "id"
        End Get
    End Property

    ''' <summary>
    ''' Each nested action pairs one subject type with one result type; the eleven classes that
    ''' follow repeat this shape and differ only in the subject type and in how the Id is wrapped.
    ''' </summary>
    Public Class action_commandbarbutton_id
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives a label, the attributes, the subject type id that
            ' CanHandle also checks, and the result type id that Execute produces.
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' accessor.prev and its result are dereferenced with no null check, so a preceding
            ' step must already have produced a result before this is called; a mismatched type id
            ' makes the action decline.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            ' The Id is read from whatever object the previous result holds and is handed to
            ' IntegerType.Result as it is, with no explicit conversion.
            Dim Id = subj.Id
            accessor.result = IntegerType.Result(Id)
            ' Setting resolved alongside result marks this step as finished; the same value is
            ' also returned to the caller.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarcombobox_id
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim Id = subj.Id
            ' Same integer wrapping as the button action; only the subject type differs.
            accessor.result = IntegerType.Result(Id)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarcontrol_id
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim Id = subj.Id
            ' Returns the control's Id as an integer result, leaving the subject result in
            ' accessor.prev untouched.
            accessor.result = IntegerType.Result(Id)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarpopup_id
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim Id = subj.Id
            ' Popups follow the integer path like the other command bar types.
            accessor.result = IntegerType.Result(Id)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_customxmlpart_id
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' From here on the result type passed to the base is StringType, matching the CStr
            ' conversion in Execute.
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim Id = subj.Id
            ' CStr converts the Id to a string before wrapping, so the result is a StringType
            ' value even if the underlying Id came back as another type.
            accessor.result = StringType.Result(CStr(Id))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_iribboncontrol_id
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("iribboncontrol", attributes, OfficeIRibbonControlType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeIRibbonControlType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim Id = subj.Id
            ' Same string path as the custom XML part action, applied to ribbon control subjects.
            accessor.result = StringType.Result(CStr(Id))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_metaproperty_id
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("metaproperty", attributes, OfficeMetaPropertyType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeMetaPropertyType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim Id = subj.Id
            ' Meta property Ids are wrapped as strings after CStr, like the other non command bar
            ' subjects.
            accessor.result = StringType.Result(CStr(Id))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_policyitem_id
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("policyitem", attributes, OfficePolicyItemType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficePolicyItemType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim Id = subj.Id
            ' The Id read here is returned as a StringType result; the policy item itself is not
            ' modified.
            accessor.result = StringType.Result(CStr(Id))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_serverpolicy_id
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("serverpolicy", attributes, OfficeServerPolicyType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeServerPolicyType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim Id = subj.Id
            ' String result built the same way as for policy items, for server policy subjects.
            accessor.result = StringType.Result(CStr(Id))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_signaturesetup_id
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("signaturesetup", attributes, OfficeSignatureSetupType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureSetupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim Id = subj.Id
            ' Signature setup Ids also go through CStr and StringType.Result.
            accessor.result = StringType.Result(CStr(Id))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_workflowtask_id
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workflowtask", attributes, OfficeWorkflowTaskType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeWorkflowTaskType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim Id = subj.Id
            ' Workflow task Ids take the string path; resolved is set before the result is
            ' returned.
            accessor.result = StringType.Result(CStr(Id))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_workflowtemplate_id
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workflowtemplate", attributes, OfficeWorkflowTemplateType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeWorkflowTemplateType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            Dim Id = subj.Id
            ' Last of the twelve actions; its subject type id is the final entry in
            ' SubjectTypeIds.
            accessor.result = StringType.Result(CStr(Id))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Exported through MEF like IdResolver, but it registers a single action and, unlike IdResolver,
''' supports writing as well as reading.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class IndentLevelResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Only one action is registered, matching the single subject type advertised in
    ''' SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_paragraphformat2_indentlevel As New action_paragraphformat2_indentlevel(0)
        _actions.Add(action_paragraphformat2_indentlevel)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IndentLevel"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A single type id, so no comma joining is needed here, unlike IdResolver's list.
            Return OfficeParagraphFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Only IntegerType is advertised, because both the read path and the value supplied on
            ' the write path are integers.
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.indentlevel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "indentlevel"
        End Get
    End Property

    ''' <summary>
    ''' Handles both directions: reading IndentLevel when the accessor is not setting a value, and
    ''' assigning it when it is.
    ''' </summary>
    Public Class action_paragraphformat2_indentlevel
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Like the Id actions, this relies on accessor.prev.result being set and declines any
            ' other subject type.
            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue selects the write path; otherwise the current IndentLevel is read and
            ' returned.
            If accessor.isSettingValue Then
                ' The supplied value is taken from its integer form, converted with CStr and
                ' passed through ScriptUtils.UndoubleQuotes. For example, an IntegerVal of 3
                ' becomes "3" before it is assigned.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim subj = accessor.prev.result.Obj
                ' The string is assigned to IndentLevel on the subject object, so any conversion
                ' back to a number happens in that assignment.
                subj.IndentLevel = value
                ' After a write the result is the paragraph format subject itself rather than the
                ' new level, so a following step keeps working on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subj = accessor.prev.result.Obj
                ' Read path: the current level is wrapped with IntegerType.Result, matching the
                ' single advertised result type.
                Dim IndentLevel = subj.IndentLevel
                accessor.result = IntegerType.Result(IndentLevel)
                accessor.resolved = True
            End If
            ' Both branches set accessor.result before this point, so the value returned is the
            ' subject after a write and the level after a read.
            Return accessor.result
        End Function
    End Class

End Class
