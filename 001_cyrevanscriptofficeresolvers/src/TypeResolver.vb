' Exposes a Type member on thirteen Office COM wrapper types through one resolver, exported with
' MEF's Export attribute as an IElementResolver. InitializeMetadata registers one nested action
' per wrapper type. When a step is resolved, an action claims it if the previous step's result
' carries that action's subject type id. The action then reads the object's Type member by late
' binding and wraps the raw value in the matching result type. Five actions also accept
' assignment: BulletFormat2, DocumentProperty, ReflectionFormat, SoftEdgeFormat and TabStop2.
' SubjectTypeIds and ResultTypeIds list the same ids the actions are built with, so a new wrapper
' type needs a nested class, an entry here and its ids in both lists.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolver for Office Type
''' </summary>
''' <remarks>
''' SubType of following COM types:
''' BulletFormat2
''' CommandBar
''' CommandBarButton
''' CommandBarComboBox
''' CommandBarControl
''' CommandBarPopup
''' CustomXMLValidationError
''' DocumentProperty
''' MetaProperty
''' ReflectionFormat
''' SearchScope
''' SoftEdgeFormat
''' TabStop2
''' ResultTypes:
''' MsoBulletType
''' MsoBarType
''' MsoControlType
''' MsoCustomXMLValidationErrorType
''' MsoDocProperties
''' MsoMetaPropertyType
''' MsoReflectionType
''' MsoSearchIn
''' MsoSoftEdgeType
''' MsoTabStopType
''' </remarks>
<Export(GetType(IElementResolver))> _
Public Class TypeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Fills the inherited _actions list with thirteen actions, one per subject type id in
    ''' SubjectTypeIds and in the same order. A wrapper type that is listed in SubjectTypeIds but
    ''' not added here has no action that can handle it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Every action is built with the same attribute value 0. Its name string, subject id and
        ' result id are fixed inside its own constructor, not passed in here.
        Dim action_bulletformat2 As New action_bulletformat2_type(0)
        _actions.Add(action_bulletformat2)

        Dim action_commandbar As New action_commandbar_type(0)
        _actions.Add(action_commandbar)

        Dim action_commandbarbutton As New action_commandbarbutton_type(0)
        _actions.Add(action_commandbarbutton)

        Dim action_commandbarcombobox As New action_commandbarcombobox_type(0)
        _actions.Add(action_commandbarcombobox)

        Dim action_commandbarcontrol As New action_commandbarcontrol_type(0)
        _actions.Add(action_commandbarcontrol)

        Dim action_commandbarpopup As New action_commandbarpopup_type(0)
        _actions.Add(action_commandbarpopup)

        Dim action_customxmlvalidationerror As New action_customxmlvalidationerror_type(0)
        _actions.Add(action_customxmlvalidationerror)

        Dim action_documentproperty As New action_documentproperty_type(0)
        _actions.Add(action_documentproperty)

        Dim action_metaproperty As New action_metaproperty_type(0)
        _actions.Add(action_metaproperty)

        Dim action_reflectionformat As New action_reflectionformat_type(0)
        _actions.Add(action_reflectionformat)

        Dim action_searchscope As New action_searchscope_type(0)
        _actions.Add(action_searchscope)

        Dim action_softedgeformat As New action_softedgeformat_type(0)
        _actions.Add(action_softedgeformat)

        Dim action_tabstop2 As New action_tabstop2_type(0)
        _actions.Add(action_tabstop2)

    End Sub


    ''' <summary>
    ''' Reported name of this resolver, matching the COM member Type that every action below reads
    ''' and that five of them also write.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Type"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of the 13 subject ids, in the order the actions are added to
            ' _actions. For example, OfficeCommandBarPopupType.Id is sixth, as is
            ' action_commandbarpopup_type.
            Return OfficeBulletFormat2Type.Id & "," & OfficeCommandBarType.Id & "," & OfficeCommandBarButtonType.Id & "," & OfficeCommandBarComboBoxType.Id & "," & OfficeCommandBarControlType.Id & "," & OfficeCommandBarPopupType.Id & "," & OfficeCustomXMLValidationErrorType.Id & "," & OfficeDocumentPropertyType.Id & "," & OfficeMetaPropertyType.Id & "," & OfficeReflectionFormatType.Id & "," & OfficeSearchScopeType.Id & "," & OfficeSoftEdgeFormatType.Id & "," & OfficeTabStop2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Only 10 ids for 13 subjects, because CommandBarButton, CommandBarComboBox,
            ' CommandBarControl and CommandBarPopup all yield OfficeMsoControlTypeType, which is
            ' listed once. Each id here is the result id given to at least one action constructor
            ' below.
            Return OfficeMsoBulletTypeType.Id & "," & OfficeMsoBarTypeType.Id & "," & OfficeMsoControlTypeType.Id & "," & OfficeMsoCustomXMLValidationErrorTypeType.Id & "," & OfficeMsoDocPropertiesType.Id & "," & OfficeMsoMetaPropertyTypeType.Id & "," & OfficeMsoReflectionTypeType.Id & "," & OfficeMsoSearchInType.Id & "," & OfficeMsoSoftEdgeTypeType.Id & "," & OfficeMsoTabStopTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the resolver's id can be read without an instance. The TypeId override returns
    ''' this same value, so the two cannot differ.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.type"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A single image key, returned as a plain string rather than a comma list.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "type"
        End Get
    End Property


    ''' <summary>
    ''' Read/write action for BulletFormat2. The subject and result ids given to the base
    ''' constructor are the same ones CanHandle and the read branch of Execute use.
    ''' </summary>
    Class action_bulletformat2_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("bulletformat2", attributes, OfficeBulletFormat2Type.Id, OfficeMsoBulletTypeType.Id)
        End Sub

        ''' <summary>
        ''' Claims the step only when the previous step's result has the BulletFormat2 wrapper id.
        ''' accessor.prev and its result are dereferenced without a check, so they must already be
        ''' set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeBulletFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue chooses between writing the script value to the COM object and
            ' reading the current value.
            If accessor.isSettingValue Then
                ' The script value goes through ScriptUtils.UndoubleQuotes and is then assigned
                ' with no conversion in this code. Whether the object accepts it is decided at run
                ' time by the late-bound assignment.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim target = accessor.prev.result.Obj
                ' Late-bound write. If the object rejects the value, the exception leaves Execute
                ' here, before resolved is set to True.
                target.Type = val
                'since Previous is a place (container), return previous result for later setting value wont do anything TypeId and Result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Read path: the wrapper's underlying object is taken from the previous result, as
                ' in the write path.
                Dim target = accessor.prev.result.Obj
                ' Late-bound read of Type. Result wraps the raw value as this action's declared
                ' result type, OfficeMsoBulletTypeType.
                Dim lateResult = target.Type
                accessor.result = OfficeMsoBulletTypeType.Result(lateResult)
                accessor.resolved = True
            End If
            ' Both branches store their value in accessor.result before returning it, so the
            ' accessor and the return value always agree.
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for CommandBar. Execute has no isSettingValue branch and always reads Type,
    ''' wrapping it as OfficeMsoBarTypeType.
    ''' </summary>
    Class action_commandbar_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, OfficeMsoBarTypeType.Id)
        End Sub

        ''' <summary>
        ''' Matches only a previous result with the CommandBar wrapper id. Any other wrapper id
        ''' falls to another action in this resolver, or to none.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim lateResult = target.Type
            accessor.result = OfficeMsoBarTypeType.Result(lateResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for CommandBarButton. It yields OfficeMsoControlTypeType, the result type
    ''' shared with the combo box, control and popup actions.
    ''' </summary>
    Class action_commandbarbutton_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, OfficeMsoControlTypeType.Id)
        End Sub

        ''' <summary>
        ''' CanHandle tests its own subject id, so each command bar control kind needs its own
        ''' action even though the Execute bodies are the same.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim lateResult = target.Type
            accessor.result = OfficeMsoControlTypeType.Result(lateResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for CommandBarComboBox, yielding OfficeMsoControlTypeType like the other
    ''' command bar control kinds.
    ''' </summary>
    Class action_commandbarcombobox_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, OfficeMsoControlTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim lateResult = target.Type
            accessor.result = OfficeMsoControlTypeType.Result(lateResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for CommandBarControl. It is matched by its own wrapper id, not by the
    ''' button, combo box or popup ids.
    ''' </summary>
    Class action_commandbarcontrol_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, OfficeMsoControlTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim lateResult = target.Type
            accessor.result = OfficeMsoControlTypeType.Result(lateResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for CommandBarPopup, the last of the four actions that yield
    ''' OfficeMsoControlTypeType.
    ''' </summary>
    Class action_commandbarpopup_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, OfficeMsoControlTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim lateResult = target.Type
            accessor.result = OfficeMsoControlTypeType.Result(lateResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for CustomXMLValidationError. Type is only read here, and the value is
    ''' wrapped as OfficeMsoCustomXMLValidationErrorTypeType.
    ''' </summary>
    Class action_customxmlvalidationerror_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlvalidationerror", attributes, OfficeCustomXMLValidationErrorType.Id, OfficeMsoCustomXMLValidationErrorTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim lateResult = target.Type
            accessor.result = OfficeMsoCustomXMLValidationErrorTypeType.Result(lateResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read/write action for DocumentProperty, with the result type OfficeMsoDocPropertiesType.
    ''' </summary>
    Class action_documentproperty_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentproperty", attributes, OfficeDocumentPropertyType.Id, OfficeMsoDocPropertiesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeDocumentPropertyType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The same unquote-then-assign path as the BulletFormat2 action. Only the wrapper
                ' id matched in CanHandle differs.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim target = accessor.prev.result.Obj
                target.Type = val
                'since Previous is a place (container), return previous result for later setting value wont do anything TypeId and Result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim target = accessor.prev.result.Obj
                Dim lateResult = target.Type
                ' The read branch wraps the value as OfficeMsoDocPropertiesType, the result id
                ' given to the constructor above.
                accessor.result = OfficeMsoDocPropertiesType.Result(lateResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for MetaProperty. Execute always reads Type and wraps it as
    ''' OfficeMsoMetaPropertyTypeType.
    ''' </summary>
    Class action_metaproperty_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("metaproperty", attributes, OfficeMetaPropertyType.Id, OfficeMsoMetaPropertyTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeMetaPropertyType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim lateResult = target.Type
            accessor.result = OfficeMsoMetaPropertyTypeType.Result(lateResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read/write action for ReflectionFormat, wrapping reads as OfficeMsoReflectionTypeType.
    ''' </summary>
    Class action_reflectionformat_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("reflectionformat", attributes, OfficeReflectionFormatType.Id, OfficeMsoReflectionTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeReflectionFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim target = accessor.prev.result.Obj
                ' Late-bound write of the unquoted value. A failure propagates out of Execute with
                ' accessor.resolved unchanged.
                target.Type = val
                'since Previous is a place (container), return previous result for later setting value wont do anything TypeId and Result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim target = accessor.prev.result.Obj
                Dim lateResult = target.Type
                accessor.result = OfficeMsoReflectionTypeType.Result(lateResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only action for SearchScope. The result type is OfficeMsoSearchInType, so its result id
    ''' name does not follow the subject's name.
    ''' </summary>
    Class action_searchscope_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("searchscope", attributes, OfficeSearchScopeType.Id, OfficeMsoSearchInType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSearchScopeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim lateResult = target.Type
            ' The raw Type value is wrapped as OfficeMsoSearchInType, matching the result id given
            ' to this action's constructor.
            accessor.result = OfficeMsoSearchInType.Result(lateResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read/write action for SoftEdgeFormat, wrapping reads as OfficeMsoSoftEdgeTypeType.
    ''' </summary>
    Class action_softedgeformat_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("softedgeformat", attributes, OfficeSoftEdgeFormatType.Id, OfficeMsoSoftEdgeTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSoftEdgeFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim target = accessor.prev.result.Obj
                ' After this late-bound write, the step's result becomes the previous result, not
                ' the value written.
                target.Type = val
                'since Previous is a place (container), return previous result for later setting value wont do anything TypeId and Result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim target = accessor.prev.result.Obj
                Dim lateResult = target.Type
                accessor.result = OfficeMsoSoftEdgeTypeType.Result(lateResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read/write action for TabStop2, the last registered action, wrapping reads as
    ''' OfficeMsoTabStopTypeType.
    ''' </summary>
    Class action_tabstop2_type
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tabstop2", attributes, OfficeTabStop2Type.Id, OfficeMsoTabStopTypeType.Id)
        End Sub

        ''' <summary>
        ''' Claims the step only for the TabStop2 wrapper id. accessor.prev.result must be set
        ''' before this is called.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeTabStop2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim target = accessor.prev.result.Obj
                target.Type = val
                'since Previous is a place (container), return previous result for later setting value wont do anything TypeId and Result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim target = accessor.prev.result.Obj
                Dim lateResult = target.Type
                ' The raw Type value read from the TabStop2 object is wrapped as
                ' OfficeMsoTabStopTypeType.
                accessor.result = OfficeMsoTabStopTypeType.Result(lateResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
