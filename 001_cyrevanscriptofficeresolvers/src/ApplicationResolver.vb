' Lets a script step from a value tagged with any of a long list of Office type ids to that
' value's Application member, and returns it as a plain object result. InitializeMetadata fills
' the inherited _actions collection with one nested action class per subject type. SubjectTypeIds
' lists the same type ids, in the same order, as one comma-separated string. At resolution time an
' action's CanHandle checks whether the previous step's result carries its subject type id. Its
' Execute then reads Application from that result's object through late binding, wraps it with
' ObjectType.Result, stores it on the accessor and marks the accessor resolved. The actions hold
' no fields, so nothing passes from one call to the next except through the accessor argument.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container that imports that contract can find it without a direct reference.
''' Removing the attribute, or changing the contract type, hides the resolver from such a container.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ApplicationResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Shared, so other code can name this resolver's id without an instance. TypeId returns the
    ''' same string, so the two values cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.application"
        End Get
    End Property

    ''' <summary>
    ''' Instance-level id required by the base class. It defers to the shared Id rather than
    ''' repeating the literal.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Registers one action per subject type into the inherited _actions collection, each built
    ''' with Nothing for its attributes argument, which it hands unchanged to its base constructor.
    ''' The calls run in alphabetical order of the action keys, which is also the order of ids in
    ''' SubjectTypeIds. When a type is added or removed, change both lists so the advertised
    ''' subjects and the registered actions stay in step.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Each Add creates a fresh instance. The action classes declare no fields of their own, so
        ' an instance carries only what the ElementResolverAction base keeps from its constructor.
        _actions.Add(New action_bulletformat2_application(Nothing))
        _actions.Add(New action_comaddin_application(Nothing))
        _actions.Add(New action_comaddins_application(Nothing))
        _actions.Add(New action_commandbar_application(Nothing))
        _actions.Add(New action_commandbarbutton_application(Nothing))
        _actions.Add(New action_commandbarcombobox_application(Nothing))
        _actions.Add(New action_commandbarcontrol_application(Nothing))
        _actions.Add(New action_commandbarcontrols_application(Nothing))
        _actions.Add(New action_commandbarpopup_application(Nothing))
        _actions.Add(New action_commandbars_application(Nothing))
        _actions.Add(New action_customtaskpane_application(Nothing))
        _actions.Add(New action_customxmlnode_application(Nothing))
        _actions.Add(New action_customxmlnodes_application(Nothing))
        _actions.Add(New action_customxmlpart_application(Nothing))
        _actions.Add(New action_customxmlparts_application(Nothing))
        _actions.Add(New action_customxmlprefixmapping_application(Nothing))
        _actions.Add(New action_customxmlprefixmappings_application(Nothing))
        _actions.Add(New action_customxmlschema_application(Nothing))
        _actions.Add(New action_customxmlschemacollection_application(Nothing))
        _actions.Add(New action_customxmlvalidationerror_application(Nothing))
        _actions.Add(New action_customxmlvalidationerrors_application(Nothing))
        _actions.Add(New action_documentinspector_application(Nothing))
        _actions.Add(New action_documentinspectors_application(Nothing))
        _actions.Add(New action_documentlibraryversion_application(Nothing))
        _actions.Add(New action_documentlibraryversions_application(Nothing))
        _actions.Add(New action_documentproperties_application(Nothing))
        _actions.Add(New action_documentproperty_application(Nothing))
        _actions.Add(New action_filedialog_application(Nothing))
        _actions.Add(New action_filedialogfilter_application(Nothing))
        _actions.Add(New action_filedialogfilters_application(Nothing))
        _actions.Add(New action_filedialogselecteditems_application(Nothing))
        _actions.Add(New action_filetypes_application(Nothing))
        _actions.Add(New action_font2_application(Nothing))
        _actions.Add(New action_glowformat_application(Nothing))
        _actions.Add(New action_gradientstop_application(Nothing))
        _actions.Add(New action_gradientstops_application(Nothing))
        _actions.Add(New action_languagesettings_application(Nothing))
        _actions.Add(New action_metaproperties_application(Nothing))
        _actions.Add(New action_metaproperty_application(Nothing))
        _actions.Add(New action_newfile_application(Nothing))
        _actions.Add(New action_odsocolumn_application(Nothing))
        _actions.Add(New action_odsocolumns_application(Nothing))
        _actions.Add(New action_odsofilter_application(Nothing))
        _actions.Add(New action_odsofilters_application(Nothing))
        _actions.Add(New action_officetheme_application(Nothing))
        _actions.Add(New action_paragraphformat2_application(Nothing))
        _actions.Add(New action_permission_application(Nothing))
        _actions.Add(New action_policyitem_application(Nothing))
        _actions.Add(New action_reflectionformat_application(Nothing))
        _actions.Add(New action_ruler2_application(Nothing))
        _actions.Add(New action_rulerlevel2_application(Nothing))
        _actions.Add(New action_rulerlevels2_application(Nothing))
        _actions.Add(New action_scopefolder_application(Nothing))
        _actions.Add(New action_scopefolders_application(Nothing))
        _actions.Add(New action_searchfolders_application(Nothing))
        _actions.Add(New action_searchscope_application(Nothing))
        _actions.Add(New action_searchscopes_application(Nothing))
        _actions.Add(New action_serverpolicy_application(Nothing))
        _actions.Add(New action_sharedworkspace_application(Nothing))
        _actions.Add(New action_sharedworkspacefile_application(Nothing))
        _actions.Add(New action_sharedworkspacefiles_application(Nothing))
        _actions.Add(New action_sharedworkspacefolder_application(Nothing))
        _actions.Add(New action_sharedworkspacefolders_application(Nothing))
        _actions.Add(New action_sharedworkspacelink_application(Nothing))
        _actions.Add(New action_sharedworkspacelinks_application(Nothing))
        _actions.Add(New action_sharedworkspacemember_application(Nothing))
        _actions.Add(New action_sharedworkspacemembers_application(Nothing))
        _actions.Add(New action_sharedworkspacetask_application(Nothing))
        _actions.Add(New action_sharedworkspacetasks_application(Nothing))
        _actions.Add(New action_signature_application(Nothing))
        _actions.Add(New action_signatureinfo_application(Nothing))
        _actions.Add(New action_signatureset_application(Nothing))
        _actions.Add(New action_signaturesetup_application(Nothing))
        _actions.Add(New action_smartdocument_application(Nothing))
        _actions.Add(New action_softedgeformat_application(Nothing))
        _actions.Add(New action_sync_application(Nothing))
        _actions.Add(New action_tabstop2_application(Nothing))
        _actions.Add(New action_tabstops2_application(Nothing))
        _actions.Add(New action_textcolumn2_application(Nothing))
        _actions.Add(New action_textrange2_application(Nothing))
        _actions.Add(New action_themecolor_application(Nothing))
        _actions.Add(New action_themecolorscheme_application(Nothing))
        _actions.Add(New action_themeeffectscheme_application(Nothing))
        _actions.Add(New action_themefont_application(Nothing))
        _actions.Add(New action_themefonts_application(Nothing))
        _actions.Add(New action_themefontscheme_application(Nothing))
        _actions.Add(New action_userpermission_application(Nothing))
        _actions.Add(New action_webpagefont_application(Nothing))
        _actions.Add(New action_webpagefonts_application(Nothing))
        _actions.Add(New action_workflowtask_application(Nothing))
        _actions.Add(New action_workflowtasks_application(Nothing))
        _actions.Add(New action_workflowtemplate_application(Nothing))
        _actions.Add(New action_workflowtemplates_application(Nothing))
    End Sub

    ''' <summary>
    ''' Display name for the resolver, separate from the dotted TypeId string.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Application"
        End Get
    End Property

    ''' <summary>
    ''' Builds one string by joining each subject type's Id with commas and no spaces, so splitting
    ''' on the comma alone gives back each id exactly as its type defines it. The string is rebuilt
    ''' on every read. For example, with only the first two entries the value would be
    ''' OfficeBulletFormat2Type.Id, a comma, then OfficeCOMAddInType.Id. Each id here has an action
    ''' in InitializeMetadata whose CanHandle tests for it.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeBulletFormat2Type.Id & "," & OfficeCOMAddInType.Id & "," & OfficeCOMAddInsType.Id & "," & OfficeCommandBarType.Id & "," & OfficeCommandBarButtonType.Id & "," & OfficeCommandBarComboBoxType.Id & "," & OfficeCommandBarControlType.Id & "," & OfficeCommandBarControlsType.Id & "," & OfficeCommandBarPopupType.Id & "," & OfficeCommandBarsType.Id & "," & OfficeCustomTaskPaneType.Id & "," & OfficeCustomXMLNodeType.Id & "," & OfficeCustomXMLNodesType.Id & "," & OfficeCustomXMLPartType.Id & "," & OfficeCustomXMLPartsType.Id & "," & OfficeCustomXMLPrefixMappingType.Id & "," & OfficeCustomXMLPrefixMappingsType.Id & "," & OfficeCustomXMLSchemaType.Id & "," & OfficeCustomXMLSchemaCollectionType.Id & "," & OfficeCustomXMLValidationErrorType.Id & "," & OfficeCustomXMLValidationErrorsType.Id & "," & OfficeDocumentInspectorType.Id & "," & OfficeDocumentInspectorsType.Id & "," & OfficeDocumentLibraryVersionType.Id & "," & OfficeDocumentLibraryVersionsType.Id & "," & OfficeDocumentPropertiesType.Id & "," & OfficeDocumentPropertyType.Id & "," & OfficeFileDialogType.Id & "," & OfficeFileDialogFilterType.Id & "," & OfficeFileDialogFiltersType.Id & "," & OfficeFileDialogSelectedItemsType.Id & "," & OfficeFileTypesType.Id & "," & OfficeFont2Type.Id & "," & OfficeGlowFormatType.Id & "," & OfficeGradientStopType.Id & "," & OfficeGradientStopsType.Id & "," & OfficeLanguageSettingsType.Id & "," & OfficeMetaPropertiesType.Id & "," & OfficeMetaPropertyType.Id & "," & OfficeNewFileType.Id & "," & OfficeODSOColumnType.Id & "," & OfficeODSOColumnsType.Id & "," & OfficeODSOFilterType.Id & "," & OfficeODSOFiltersType.Id & "," & OfficeOfficeThemeType.Id & "," & OfficeParagraphFormat2Type.Id & "," & OfficePermissionType.Id & "," & OfficePolicyItemType.Id & "," & OfficeReflectionFormatType.Id & "," & OfficeRuler2Type.Id & "," & OfficeRulerLevel2Type.Id & "," & OfficeRulerLevels2Type.Id & "," & OfficeScopeFolderType.Id & "," & OfficeScopeFoldersType.Id & "," & OfficeSearchFoldersType.Id & "," & OfficeSearchScopeType.Id & "," & OfficeSearchScopesType.Id & "," & OfficeServerPolicyType.Id & "," & OfficeSharedWorkspaceType.Id & "," & OfficeSharedWorkspaceFileType.Id & "," & OfficeSharedWorkspaceFilesType.Id & "," & OfficeSharedWorkspaceFolderType.Id & "," & OfficeSharedWorkspaceFoldersType.Id & "," & OfficeSharedWorkspaceLinkType.Id & "," & OfficeSharedWorkspaceLinksType.Id & "," & OfficeSharedWorkspaceMemberType.Id & "," & OfficeSharedWorkspaceMembersType.Id & "," & OfficeSharedWorkspaceTaskType.Id & "," & OfficeSharedWorkspaceTasksType.Id & "," & OfficeSignatureType.Id & "," & OfficeSignatureInfoType.Id & "," & OfficeSignatureSetType.Id & "," & OfficeSignatureSetupType.Id & "," & OfficeSmartDocumentType.Id & "," & OfficeSoftEdgeFormatType.Id & "," & OfficeSyncType.Id & "," & OfficeTabStop2Type.Id & "," & OfficeTabStops2Type.Id & "," & OfficeTextColumn2Type.Id & "," & OfficeTextRange2Type.Id & "," & OfficeThemeColorType.Id & "," & OfficeThemeColorSchemeType.Id & "," & OfficeThemeEffectSchemeType.Id & "," & OfficeThemeFontType.Id & "," & OfficeThemeFontsType.Id & "," & OfficeThemeFontSchemeType.Id & "," & OfficeUserPermissionType.Id & "," & OfficeWebPageFontType.Id & "," & OfficeWebPageFontsType.Id & "," & OfficeWorkflowTaskType.Id & "," & OfficeWorkflowTasksType.Id & "," & OfficeWorkflowTemplateType.Id & "," & OfficeWorkflowTemplatesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Every action in this resolver passes ObjectType.Id as its result type and wraps its output
    ''' with ObjectType.Result, so this single id covers all of them.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Returns a single key, with no comma separators, unlike the list in SubjectTypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "application"
        End Get
    End Property

#Region "Actions"
    ''' <summary>
    ''' Handles a previous result tagged OfficeBulletFormat2Type.Id. This action and every sibling
    ''' below follow one pattern. The constructor names the action and its subject and result types,
    ''' CanHandle compares type ids, and Execute reads Application from the previous object.
    ''' </summary>
    Public Class action_bulletformat2_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes four values to the ElementResolverAction base: the key 'bulletformat2', the
            ' attributes given by the caller (Nothing from InitializeMetadata), the subject type
            ' id it accepts, and ObjectType.Id as the type it produces.
            MyBase.New("bulletformat2", attributes, OfficeBulletFormat2Type.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Decides applicability only from the type id of the previous step's result. The resolver,
        ''' scope and context arguments are not read. Any other type id gives False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeBulletFormat2Type.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Execute does not check the type id again. It reads the previous object whatever it is,
        ''' so the type test lives only in CanHandle.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            ' prevObj is declared As Object, so .Application is bound at run time by Visual Basic
            ' late binding, which needs Option Strict Off. If the object has no Application
            ' member, the call throws at run time instead of failing to compile.
            Dim obj As Object = prevObj.Application
            ' Wraps the raw value through ObjectType.Result, the same type named as this action's
            ' result type in the constructor, and stores it on the accessor for the following
            ' step.
            accessor.result = ObjectType.Result(obj)
            ' The accessor is marked resolved only after the result is stored, so within this
            ' method the flag is never set while result still holds an older value.
            accessor.resolved = True
            ' Returns the value just stored on the accessor, so the caller and the accessor hold
            ' the same result object.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Accepts a previous result whose TypeId equals OfficeCOMAddInType.Id and yields that object's
    ''' Application as an ObjectType result. The key 'comaddin' in the constructor and the id tested
    ''' in CanHandle must name the same type. Editing one without the other leaves the action
    ''' declared for a type it never accepts.
    ''' </summary>
    Public Class action_comaddin_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("comaddin", attributes, OfficeCOMAddInType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCOMAddInType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            ' Late-bound like every sibling. The member name Application is looked up on the live
            ' object at run time, so any object exposing such a member works here, not only one of
            ' the type the id names.
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counterpart to the comaddin action above. The names differ by one letter, but the test is
    ''' against OfficeCOMAddInsType.Id, a separate type id. If Application yields Nothing, Execute
    ''' still wraps it and sets resolved; no branch treats an empty value differently.
    ''' </summary>
    Public Class action_comaddins_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("comaddins", attributes, OfficeCOMAddInsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCOMAddInsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Serves values tagged OfficeCommandBarType.Id. The assignments to accessor.result and
    ''' accessor.resolved come after the late-bound read. An exception thrown by that read therefore
    ''' leaves both fields as they were, and the accessor never reports a half-finished resolution.
    ''' </summary>
    Public Class action_commandbar_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Only accessor.prev is read. Resolver, scope and context are part of the overridden
        ''' signature but play no part in the decision.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCommandBarButtonType.Id. The class is Public and nested, so other code can
    ''' refer to it as ApplicationResolver.action_commandbarbutton_application. That code could, for
    ''' example, build it with its own ResolverActionAttributes instead of the Nothing passed by
    ''' InitializeMetadata.
    ''' </summary>
    Public Class action_commandbarbutton_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCommandBarComboBoxType.Id. The class declares no fields, so nothing from one
    ''' Execute call survives to the next. All input comes from accessor.prev, and all output goes
    ''' to accessor.result, accessor.resolved and the return value.
    ''' </summary>
    Public Class action_commandbarcombobox_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCommandBarControlType.Id. Trace: a previous step left a result with that
    ''' TypeId, so CanHandle returns True. Execute takes its Obj, reads Application, wraps it
    ''' through ObjectType.Result, stores it, sets resolved to True and returns the same wrapped
    ''' value.
    ''' </summary>
    Public Class action_commandbarcontrol_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCommandBarControlsType.Id, the plural partner of the action above. Its subject
    ''' id sits in SubjectTypeIds right after OfficeCommandBarControlType.Id, matching the order of
    ''' the Add calls in InitializeMetadata. That shared order helps when checking that both lists
    ''' hold the same entries.
    ''' </summary>
    Public Class action_commandbarcontrols_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrols", attributes, OfficeCommandBarControlsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCommandBarPopupType.Id. Execute contains no type test of its own; the check
    ''' against this id exists only in CanHandle. The late-bound read proceeds on whatever object
    ''' accessor.prev holds.
    ''' </summary>
    Public Class action_commandbarpopup_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCommandBarsType.Id. Its result type is ObjectType.Id, the same value the
    ''' resolver reports in ResultTypeIds. The resolver-level and action-level result types
    ''' therefore agree, here as for every other action.
    ''' </summary>
    Public Class action_commandbars_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCustomTaskPaneType.Id. As for every action in the region, the key string is
    ''' the class name with the action_ prefix and the _application suffix removed. Keeping that
    ''' pattern makes a class easy to match with its key.
    ''' </summary>
    Public Class action_customtaskpane_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customtaskpane", attributes, OfficeCustomTaskPaneType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomTaskPaneType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCustomXMLNodeType.Id. CanHandle is a single equality test, written as an If
    ''' with an early True and a fallback False. The outcome is the same as returning the comparison
    ''' directly.
    ''' </summary>
    Public Class action_customxmlnode_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCustomXMLNodesType.Id, the collection-named partner of the node action. The
    ''' previous result's Obj is read as Object, so no cast or interface is required. Visual Basic
    ''' resolves the Application member on the actual object when Execute runs.
    ''' </summary>
    Public Class action_customxmlnodes_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnodes", attributes, OfficeCustomXMLNodesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLNodesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCustomXMLPartType.Id. When the previous result has this type, the value
    ''' returned from Execute and the value left in accessor.result are the same reference. Execute
    ''' returns the field it has just assigned.
    ''' </summary>
    Public Class action_customxmlpart_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCustomXMLPartsType.Id. Like its siblings, this action ignores the resolver,
    ''' scope and context arguments in both methods. Its outcome depends only on the accessor's
    ''' previous result and on that object's Application member.
    ''' </summary>
    Public Class action_customxmlparts_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlparts", attributes, OfficeCustomXMLPartsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLPartsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCustomXMLPrefixMappingType.Id. Changing the subject id in MyBase.New without
    ''' changing the CanHandle test would make the metadata given to the base disagree with the test
    ''' that gates the action, so edit both together.
    ''' </summary>
    Public Class action_customxmlprefixmapping_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlprefixmapping", attributes, OfficeCustomXMLPrefixMappingType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLPrefixMappingType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCustomXMLPrefixMappingsType.Id. No argument is validated here. The attributes
    ''' value is handed to the base unchanged, and for the instance created in InitializeMetadata it
    ''' is Nothing.
    ''' </summary>
    Public Class action_customxmlprefixmappings_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlprefixmappings", attributes, OfficeCustomXMLPrefixMappingsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLPrefixMappingsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCustomXMLSchemaType.Id. The returned object is whatever the previous value's
    ''' Application member gives back. This code neither copies nor inspects it before wrapping.
    ''' </summary>
    Public Class action_customxmlschema_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlschema", attributes, OfficeCustomXMLSchemaType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLSchemaType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCustomXMLSchemaCollectionType.Id. To add another subject type, copy one of
    ''' these classes and change the key and the subject id in both places. Then add an Add call in
    ''' InitializeMetadata and put the id into SubjectTypeIds at the matching position.
    ''' </summary>
    Public Class action_customxmlschemacollection_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlschemacollection", attributes, OfficeCustomXMLSchemaCollectionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLSchemaCollectionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCustomXMLValidationErrorType.Id. Execute sets accessor.resolved to True once
    ''' the read succeeds and never sets it to False. On success any earlier value of the flag is
    ''' simply overwritten.
    ''' </summary>
    Public Class action_customxmlvalidationerror_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlvalidationerror", attributes, OfficeCustomXMLValidationErrorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeCustomXMLValidationErrorsType.Id. CanHandle reads accessor.prev.result.TypeId
    ''' directly, so it expects the previous step and its result to be present when it is called.
    ''' </summary>
    Public Class action_customxmlvalidationerrors_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlvalidationerrors", attributes, OfficeCustomXMLValidationErrorsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeDocumentInspectorType.Id. Execute produces exactly one value per call: the
    ''' Application of the single previous object. There is no enumeration or indexing of the
    ''' previous value.
    ''' </summary>
    Public Class action_documentinspector_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentinspector", attributes, OfficeDocumentInspectorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeDocumentInspectorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeDocumentInspectorsType.Id. Although the subject name is plural, Execute treats
    ''' the previous object as one value and reads Application from it directly, without iterating
    ''' over its members.
    ''' </summary>
    Public Class action_documentinspectors_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentinspectors", attributes, OfficeDocumentInspectorsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeDocumentInspectorsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeDocumentLibraryVersionType.Id. The wrapper comes from ObjectType.Result, not
    ''' from the subject type. The wrapping is thus chosen by the declared result type, not by what
    ''' the previous value was.
    ''' </summary>
    Public Class action_documentlibraryversion_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentlibraryversion", attributes, OfficeDocumentLibraryVersionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeDocumentLibraryVersionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeDocumentLibraryVersionsType.Id. The locals in Execute, prevObj and obj, live
    ''' only within one call. Keeping them local is what leaves the action instance free of per-call
    ''' state.
    ''' </summary>
    Public Class action_documentlibraryversions_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentlibraryversions", attributes, OfficeDocumentLibraryVersionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeDocumentLibraryVersionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeDocumentPropertiesType.Id. In SubjectTypeIds this id comes before
    ''' OfficeDocumentPropertyType.Id, mirroring InitializeMetadata, where the properties action is
    ''' also added before the property action.
    ''' </summary>
    Public Class action_documentproperties_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentproperties", attributes, OfficeDocumentPropertiesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeDocumentPropertiesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeDocumentPropertyType.Id. Trace: with a previous result whose TypeId is this
    ''' id, the equality in CanHandle holds and it returns True. With any other TypeId it falls
    ''' through to False.
    ''' </summary>
    Public Class action_documentproperty_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentproperty", attributes, OfficeDocumentPropertyType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeDocumentPropertyType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeFileDialogType.Id. Execute touches only the Application member of the previous
    ''' object and writes only to the accessor. No other member of the previous object is called.
    ''' </summary>
    Public Class action_filedialog_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileDialogType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeFileDialogFilterType.Id. The constructor forwards four values to
    ''' ElementResolverAction in a fixed order: key, attributes, subject type id, result type id.
    ''' Swapping the two ids would declare ObjectType as the subject and this type as the result.
    ''' </summary>
    Public Class action_filedialogfilter_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialogfilter", attributes, OfficeFileDialogFilterType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileDialogFilterType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeFileDialogFiltersType.Id, the plural counterpart of the filter action. It is
    ''' added right after the filter action in InitializeMetadata, and its id follows the filter id
    ''' in SubjectTypeIds.
    ''' </summary>
    Public Class action_filedialogfilters_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialogfilters", attributes, OfficeFileDialogFiltersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileDialogFiltersType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeFileDialogSelectedItemsType.Id. If Application throws, the exception leaves
    ''' Execute unhandled, because no Try block surrounds the late-bound read.
    ''' </summary>
    Public Class action_filedialogselecteditems_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialogselecteditems", attributes, OfficeFileDialogSelectedItemsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileDialogSelectedItemsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeFileTypesType.Id. The method returns Object, matching the base signature. The
    ''' value returned is the wrapper built by ObjectType.Result, not the raw Application value held
    ''' in obj.
    ''' </summary>
    Public Class action_filetypes_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filetypes", attributes, OfficeFileTypesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileTypesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeFont2Type.Id. CanHandle looks only at the type id recorded with the previous
    ''' result, not at the object itself. An object tagged with this id is accepted whatever its
    ''' actual runtime class.
    ''' </summary>
    Public Class action_font2_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeGlowFormatType.Id. Execute reaches the previous object through
    ''' accessor.prev.result.Obj, the same result whose TypeId CanHandle compared. The object it
    ''' reads is therefore the one that passed the type test.
    ''' </summary>
    Public Class action_glowformat_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("glowformat", attributes, OfficeGlowFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeGlowFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeGradientStopType.Id. The instance built in InitializeMetadata is the only one
    ''' this resolver registers for this id; the resolver adds it once and never removes it in this
    ''' class.
    ''' </summary>
    Public Class action_gradientstop_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("gradientstop", attributes, OfficeGradientStopType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeGradientStopType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeGradientStopsType.Id. Its Execute body is identical to every sibling's and
    ''' reads the same Application member. A change to how Application is read must be repeated in
    ''' each class to keep them consistent.
    ''' </summary>
    Public Class action_gradientstops_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("gradientstops", attributes, OfficeGradientStopsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeGradientStopsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeLanguageSettingsType.Id. The value in accessor.result is replaced outright, so
    ''' any result stored earlier on this accessor is discarded when the read succeeds.
    ''' </summary>
    Public Class action_languagesettings_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("languagesettings", attributes, OfficeLanguageSettingsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeLanguageSettingsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeMetaPropertiesType.Id. The local obj is typed Object, so the late-bound
    ''' Application value can be of any type, including a boxed value type, before it is wrapped.
    ''' </summary>
    Public Class action_metaproperties_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("metaproperties", attributes, OfficeMetaPropertiesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeMetaPropertiesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeMetaPropertyType.Id. Registration follows the alphabetical order of the keys.
    ''' This action, 'metaproperty', therefore sits right after 'metaproperties' in both
    ''' InitializeMetadata and SubjectTypeIds.
    ''' </summary>
    Public Class action_metaproperty_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("metaproperty", attributes, OfficeMetaPropertyType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeMetaPropertyType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeNewFileType.Id. Every call to Execute for this type ends either with
    ''' accessor.resolved set to True or with an exception. No path returns while leaving the flag
    ''' unset.
    ''' </summary>
    Public Class action_newfile_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("newfile", attributes, OfficeNewFileType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeNewFileType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeODSOColumnType.Id. The key is the lowercase 'odsocolumn', while the type class
    ''' keeps its capitals. The key is only a string handed to the base and is compared nowhere in
    ''' this class.
    ''' </summary>
    Public Class action_odsocolumn_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odsocolumn", attributes, OfficeODSOColumnType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeODSOColumnType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeODSOColumnsType.Id. The accessor argument is both input and output.
    ''' accessor.prev supplies the object, and the accessor itself receives the result and the
    ''' resolved flag, so it is changed by Execute.
    ''' </summary>
    Public Class action_odsocolumns_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odsocolumns", attributes, OfficeODSOColumnsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeODSOColumnsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeODSOFilterType.Id. CanHandle writes nothing and reads only accessor.prev, not
    ''' the accessor's own result or resolved fields. Calling it leaves the accessor as it was.
    ''' </summary>
    Public Class action_odsofilter_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odsofilter", attributes, OfficeODSOFilterType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeODSOFilterType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeODSOFiltersType.Id. The same three steps appear here as everywhere else in the
    ''' region: read the previous object, read its Application, then wrap and store. Only the two
    ''' type ids and the key distinguish this class.
    ''' </summary>
    Public Class action_odsofilters_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odsofilters", attributes, OfficeODSOFiltersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeODSOFiltersType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeOfficeThemeType.Id. The key passed to the base is 'officetheme', and the id
    ''' appears under the same type class name in SubjectTypeIds.
    ''' </summary>
    Public Class action_officetheme_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("officetheme", attributes, OfficeOfficeThemeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeOfficeThemeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            ' Stored on the accessor rather than in a field. The following step's CanHandle finds
            ' it there through its own accessor.prev.result.
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeParagraphFormat2Type.Id. The ResolverActionAttributes value is never read
    ''' inside the class; it goes straight to the base constructor, which decides what to do with
    ''' it.
    ''' </summary>
    Public Class action_paragraphformat2_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficePermissionType.Id. Execute returns accessor.result instead of the local obj,
    ''' so the caller gets the wrapped result. Code using the return value sees the same object as
    ''' code reading accessor.result later.
    ''' </summary>
    Public Class action_permission_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficePermissionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficePolicyItemType.Id. CanHandle and Execute are instance methods overriding
    ''' ElementResolverAction. They run on the instance registered in InitializeMetadata.
    ''' </summary>
    Public Class action_policyitem_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("policyitem", attributes, OfficePolicyItemType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficePolicyItemType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeReflectionFormatType.Id. Example: a previous result tagged
    ''' OfficeGlowFormatType.Id passes the glowformat action's test. It fails this CanHandle unless
    ''' the two ids are equal, so each subject type goes to its own class.
    ''' </summary>
    Public Class action_reflectionformat_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("reflectionformat", attributes, OfficeReflectionFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeReflectionFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeRuler2Type.Id. Execute reads in two steps, first Obj from the previous result
    ''' and then Application from that object. Each step is a separate statement, so a failure in
    ''' either surfaces at its own line.
    ''' </summary>
    Public Class action_ruler2_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("ruler2", attributes, OfficeRuler2Type.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeRuler2Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeRulerLevel2Type.Id. The resolver parameter is typed IElementResolver, the same
    ''' contract this resolver is exported under, though neither method reads it.
    ''' </summary>
    Public Class action_rulerlevel2_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("rulerlevel2", attributes, OfficeRulerLevel2Type.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeRulerLevel2Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeRulerLevels2Type.Id. Like the others, it reports success through
    ''' accessor.resolved as well as through its return value. Code that checks only the return
    ''' value would miss the flag.
    ''' </summary>
    Public Class action_rulerlevels2_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("rulerlevels2", attributes, OfficeRulerLevels2Type.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeRulerLevels2Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeScopeFolderType.Id. The constructor does nothing beyond calling the base, so
    ''' any checking of the key or the type ids is left to ElementResolverAction.
    ''' </summary>
    Public Class action_scopefolder_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scopefolder", attributes, OfficeScopeFolderType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeScopeFolderType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeScopeFoldersType.Id. Adding this id to SubjectTypeIds without the Add call in
    ''' InitializeMetadata, or the reverse, would make the advertised subject types and the
    ''' registered actions disagree. Both lists currently contain it.
    ''' </summary>
    Public Class action_scopefolders_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scopefolders", attributes, OfficeScopeFoldersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeScopeFoldersType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSearchFoldersType.Id. This resolver has no singular searchfolder action, so
    ''' the list is not made strictly of singular and plural pairs.
    ''' </summary>
    Public Class action_searchfolders_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("searchfolders", attributes, OfficeSearchFoldersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSearchFoldersType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSearchScopeType.Id. The Application value is read fresh on every Execute call,
    ''' and nothing is cached on the action or the resolver. A changed Application on the object is
    ''' seen on the next call.
    ''' </summary>
    Public Class action_searchscope_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("searchscope", attributes, OfficeSearchScopeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSearchScopeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSearchScopesType.Id. The If form in CanHandle returns as soon as the ids
    ''' match. When they differ, control reaches the final Return False, so the method returns True
    ''' or False and modifies nothing.
    ''' </summary>
    Public Class action_searchscopes_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("searchscopes", attributes, OfficeSearchScopesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSearchScopesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeServerPolicyType.Id. The result type id passed to the base, ObjectType.Id, and
    ''' the wrapper used in Execute, ObjectType.Result, both come from ObjectType. The declared and
    ''' the produced result types are tied to the same class.
    ''' </summary>
    Public Class action_serverpolicy_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("serverpolicy", attributes, OfficeServerPolicyType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeServerPolicyType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSharedWorkspaceType.Id, the first of the sharedworkspace group. Each kind in
    ''' that group, from file to tasks, has its own action with its own id, and all of them map to
    ''' Application the same way.
    ''' </summary>
    Public Class action_sharedworkspace_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSharedWorkspaceFileType.Id. CanHandle requires this exact id. A result tagged
    ''' OfficeSharedWorkspaceType.Id or any other related id passes here only if it is equal to this
    ''' one.
    ''' </summary>
    Public Class action_sharedworkspacefile_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefile", attributes, OfficeSharedWorkspaceFileType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFileType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSharedWorkspaceFilesType.Id. Execute takes its object from the previous
    ''' result, not from scope or context. It works only on what the step before it produced.
    ''' </summary>
    Public Class action_sharedworkspacefiles_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefiles", attributes, OfficeSharedWorkspaceFilesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFilesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSharedWorkspaceFolderType.Id. The lookup is late bound, so a missing
    ''' Application member on the runtime object shows up only when Execute runs, never at compile
    ''' time.
    ''' </summary>
    Public Class action_sharedworkspacefolder_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefolder", attributes, OfficeSharedWorkspaceFolderType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFolderType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSharedWorkspaceFoldersType.Id. The subject id is written twice, once for the
    ''' base and once in CanHandle. Both places use OfficeSharedWorkspaceFoldersType.Id, which keeps
    ''' the declared subject and the tested subject the same.
    ''' </summary>
    Public Class action_sharedworkspacefolders_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefolders", attributes, OfficeSharedWorkspaceFoldersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFoldersType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSharedWorkspaceLinkType.Id. On success accessor.result holds the wrapped
    ''' Application and accessor.resolved is True. Apart from the read itself, these two writes are
    ''' the whole effect of Execute.
    ''' </summary>
    Public Class action_sharedworkspacelink_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacelink", attributes, OfficeSharedWorkspaceLinkType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinkType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSharedWorkspaceLinksType.Id. If the previous result's Obj is Nothing, the
    ''' late-bound Application read throws before either accessor field is written.
    ''' </summary>
    Public Class action_sharedworkspacelinks_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacelinks", attributes, OfficeSharedWorkspaceLinksType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinksType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSharedWorkspaceMemberType.Id. CanHandle reads
    ''' OfficeSharedWorkspaceMemberType.Id at call time rather than holding it in a field. The
    ''' comparison therefore always uses that property's current value.
    ''' </summary>
    Public Class action_sharedworkspacemember_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacemember", attributes, OfficeSharedWorkspaceMemberType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceMemberType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSharedWorkspaceMembersType.Id. Execute makes no difference between singular
    ''' and plural subjects. For this collection-named type, as for a single member, it returns the
    ''' Application of the one previous object.
    ''' </summary>
    Public Class action_sharedworkspacemembers_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacemembers", attributes, OfficeSharedWorkspaceMembersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceMembersType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSharedWorkspaceTaskType.Id. The class inherits directly from
    ''' ElementResolverAction, not from another action in this file, so changing one action's
    ''' Execute affects no other class.
    ''' </summary>
    Public Class action_sharedworkspacetask_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTaskType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSharedWorkspaceTasksType.Id, the last of the sharedworkspace group. Its key
    ''' and its id close that group in both InitializeMetadata and SubjectTypeIds, just before the
    ''' signature entries.
    ''' </summary>
    Public Class action_sharedworkspacetasks_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetasks", attributes, OfficeSharedWorkspaceTasksType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTasksType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSignatureType.Id. The late-bound read passes no arguments to Application. An
    ''' Application member that requires arguments would fail at run time.
    ''' </summary>
    Public Class action_signature_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signature", attributes, OfficeSignatureType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSignatureInfoType.Id. Execute either stores a result and sets resolved, or
    ''' throws from the Application read with the accessor left as it was. Its code has no third
    ''' outcome.
    ''' </summary>
    Public Class action_signatureinfo_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureInfoType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSignatureSetType.Id. The key 'signatureset' is a prefix of the next key,
    ''' 'signaturesetup', but no prefix matching is involved. Keys are only passed to the base, and
    ''' CanHandle compares whole type ids.
    ''' </summary>
    Public Class action_signatureset_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureset", attributes, OfficeSignatureSetType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureSetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSignatureSetupType.Id. Its attributes come from the Nothing supplied in
    ''' InitializeMetadata. Code building the class itself can pass real attributes through the same
    ''' constructor.
    ''' </summary>
    Public Class action_signaturesetup_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signaturesetup", attributes, OfficeSignatureSetupType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureSetupType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSmartDocumentType.Id. The value is wrapped before it is stored, so code
    ''' reading accessor.result gets the ObjectType.Result wrapper rather than the bare object.
    ''' </summary>
    Public Class action_smartdocument_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smartdocument", attributes, OfficeSmartDocumentType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSmartDocumentType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSoftEdgeFormatType.Id. The two Booleans involved answer different questions.
    ''' CanHandle's return says whether this action applies to the previous result, and
    ''' accessor.resolved says whether the current step has been given a result.
    ''' </summary>
    Public Class action_softedgeformat_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("softedgeformat", attributes, OfficeSoftEdgeFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSoftEdgeFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeSyncType.Id. Nothing in the class depends on the content of the key 'sync',
    ''' which is only handed to the base constructor.
    ''' </summary>
    Public Class action_sync_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sync", attributes, OfficeSyncType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The comparison uses Visual Basic's = on the two id strings, and both sides are read
            ' fresh on each call.
            If accessor.prev.result.TypeId = OfficeSyncType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeTabStop2Type.Id. Trace: the previous TypeId equals this id, so CanHandle
    ''' returns True. Execute reads Obj, then Obj.Application, wraps it through ObjectType.Result,
    ''' assigns accessor.result, sets resolved and returns the wrapper.
    ''' </summary>
    Public Class action_tabstop2_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tabstop2", attributes, OfficeTabStop2Type.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeTabStop2Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeTabStops2Type.Id. The keys 'tabstop2' and 'tabstops2' differ only by the s
    ''' before the digit. Each is paired with its own type id, so a mix-up would show as the wrong
    ''' id in CanHandle, not just in the key.
    ''' </summary>
    Public Class action_tabstops2_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tabstops2", attributes, OfficeTabStops2Type.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeTabStops2Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeTextColumn2Type.Id. Execute takes CanHandle's four parameters in the same
    ''' order. The same resolver, scope, context and accessor given to one can be given to the
    ''' other.
    ''' </summary>
    Public Class action_textcolumn2_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textcolumn2", attributes, OfficeTextColumn2Type.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeTextColumn2Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeTextRange2Type.Id. No conversion is applied to the Application value before
    ''' wrapping. Whatever the late binder returns goes to ObjectType.Result unchanged.
    ''' </summary>
    Public Class action_textrange2_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeThemeColorType.Id, the first of the theme actions. Each theme-related type,
    ''' from color to font scheme, has its own action, and all of them end in the same Application
    ''' read.
    ''' </summary>
    Public Class action_themecolor_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("themecolor", attributes, OfficeThemeColorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeThemeColorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeThemeColorSchemeType.Id. Execute does not consult the theme color action
    ''' above. Each action works from the previous result alone, and none calls another.
    ''' </summary>
    Public Class action_themecolorscheme_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("themecolorscheme", attributes, OfficeThemeColorSchemeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeThemeColorSchemeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeThemeEffectSchemeType.Id. As a nested type it can reach ApplicationResolver's
    ''' members, yet it uses none of them. It works only with ElementResolverAction, the accessor,
    ''' and the Id and Result members of the type classes.
    ''' </summary>
    Public Class action_themeeffectscheme_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("themeeffectscheme", attributes, OfficeThemeEffectSchemeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeThemeEffectSchemeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeThemeFontType.Id. When CanHandle is True for this id, Execute's result depends
    ''' entirely on the object's own Application member. The action adds no default or fallback
    ''' value.
    ''' </summary>
    Public Class action_themefont_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("themefont", attributes, OfficeThemeFontType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeThemeFontType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeThemeFontsType.Id. Its key, 'themefonts', sorts before 'themefontscheme'
    ''' because it is a prefix of it, which is why the fonts action is added before the font scheme
    ''' action.
    ''' </summary>
    Public Class action_themefonts_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("themefonts", attributes, OfficeThemeFontsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeThemeFontsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeThemeFontSchemeType.Id, the last theme action. Removing it should also remove
    ''' OfficeThemeFontSchemeType.Id from SubjectTypeIds, so that the resolver does not list a
    ''' subject that no registered action accepts.
    ''' </summary>
    Public Class action_themefontscheme_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("themefontscheme", attributes, OfficeThemeFontSchemeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeThemeFontSchemeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeUserPermissionType.Id. A result tagged OfficePermissionType.Id passes the
    ''' permission action's test, while this one tests only OfficeUserPermissionType.Id. The two are
    ''' separate classes with separate ids.
    ''' </summary>
    Public Class action_userpermission_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("userpermission", attributes, OfficeUserPermissionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeUserPermissionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeWebPageFontType.Id. The resolved flag is set with a plain assignment of True.
    ''' Repeated Execute calls on one accessor leave the flag the same but replace accessor.result
    ''' each time.
    ''' </summary>
    Public Class action_webpagefont_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("webpagefont", attributes, OfficeWebPageFontType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeWebPageFontType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeWebPageFontsType.Id. The produced result is built by ObjectType.Result, the
    ''' same for all actions, so the output type does not vary with the subject.
    ''' </summary>
    Public Class action_webpagefonts_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("webpagefonts", attributes, OfficeWebPageFontsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeWebPageFontsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeWorkflowTaskType.Id. Execute runs synchronously: the late-bound read, the wrap
    ''' and both accessor writes finish before it returns, so the caller sees a complete result as
    ''' soon as the call ends.
    ''' </summary>
    Public Class action_workflowtask_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtask", attributes, OfficeWorkflowTaskType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeWorkflowTaskType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeWorkflowTasksType.Id. Both methods are Public Overrides and replace the base
    ''' versions entirely; neither calls MyBase.CanHandle or MyBase.Execute.
    ''' </summary>
    Public Class action_workflowtasks_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtasks", attributes, OfficeWorkflowTasksType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeWorkflowTasksType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeWorkflowTemplateType.Id. Its id is next to last in SubjectTypeIds, followed
    ''' only by OfficeWorkflowTemplatesType.Id, which ends the string with no trailing comma.
    ''' </summary>
    Public Class action_workflowtemplate_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtemplate", attributes, OfficeWorkflowTemplateType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeWorkflowTemplateType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles OfficeWorkflowTemplatesType.Id, the final action in the region and the last Add in
    ''' InitializeMetadata. Its id ends the SubjectTypeIds string, so a new type sorting after it
    ''' needs a comma added before its own id.
    ''' </summary>
    Public Class action_workflowtemplates_application
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtemplates", attributes, OfficeWorkflowTemplatesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeWorkflowTemplatesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim obj As Object = prevObj.Application
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
