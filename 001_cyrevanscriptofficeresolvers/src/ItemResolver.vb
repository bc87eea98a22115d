Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Item
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ItemResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' MEF creates the exported resolver through this parameterless constructor, which is
    ''' Public by default in Visual Basic. Adding required arguments would leave MEF without a
    ''' constructor it can call.
    ''' </summary>
    Sub New()
        ' The constructor registers no actions itself; they are added in InitializeMetadata.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Registers one action per Office collection, 37 in all. 35 of them get a single
    ''' parameter. filedialog and msoenvelope get none because their Execute calls Item() with
    ''' no argument. Each parameter's type id follows the Item signature in the action's header:
    ''' ObjectType.Id where Item takes a Variant (a number or a key), IntegerType.Id where it
    ''' takes a Long, and the Office enum types for themefonts and webpagefonts.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' Each parameter is added to its action before the action goes into _actions, so
        ' _actions never holds an action without its parameter. Every action tests a different
        ' subject type id, so the order of these Add calls does not change which action
        ' handles a given collection.
        Dim action_comaddins_item_1 As New action_comaddins_item(ResolverActionAttributes.None)
        Dim param_action_comaddins_item_Index_1 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_comaddins_item_1.Add(param_action_comaddins_item_Index_1)
        _actions.Add(action_comaddins_item_1)
        Dim action_commandbarcontrols_item_2 As New action_commandbarcontrols_item(ResolverActionAttributes.None)
        Dim param_action_commandbarcontrols_item_Index_2 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_commandbarcontrols_item_2.Add(param_action_commandbarcontrols_item_Index_2)
        _actions.Add(action_commandbarcontrols_item_2)
        Dim action_commandbars_item_3 As New action_commandbars_item(ResolverActionAttributes.None)
        Dim param_action_commandbars_item_Index_3 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_commandbars_item_3.Add(param_action_commandbars_item_Index_3)
        _actions.Add(action_commandbars_item_3)
        Dim action_customxmlnodes_item_4 As New action_customxmlnodes_item(ResolverActionAttributes.None)
        ' CustomXMLNodes.Item takes a Long, unlike CustomXMLParts next to it, so this
        ' parameter is IntegerType rather than ObjectType.
        Dim param_action_customxmlnodes_item_Index_4 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_customxmlnodes_item_4.Add(param_action_customxmlnodes_item_Index_4)
        _actions.Add(action_customxmlnodes_item_4)
        Dim action_customxmlparts_item_5 As New action_customxmlparts_item(ResolverActionAttributes.None)
        Dim param_action_customxmlparts_item_Index_5 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_customxmlparts_item_5.Add(param_action_customxmlparts_item_Index_5)
        _actions.Add(action_customxmlparts_item_5)
        Dim action_customxmlprefixmappings_item_6 As New action_customxmlprefixmappings_item(ResolverActionAttributes.None)
        Dim param_action_customxmlprefixmappings_item_Index_6 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_customxmlprefixmappings_item_6.Add(param_action_customxmlprefixmappings_item_Index_6)
        _actions.Add(action_customxmlprefixmappings_item_6)
        Dim action_customxmlschemacollection_item_7 As New action_customxmlschemacollection_item(ResolverActionAttributes.None)
        Dim param_action_customxmlschemacollection_item_Index_7 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_customxmlschemacollection_item_7.Add(param_action_customxmlschemacollection_item_Index_7)
        _actions.Add(action_customxmlschemacollection_item_7)
        Dim action_customxmlvalidationerrors_item_8 As New action_customxmlvalidationerrors_item(ResolverActionAttributes.None)
        Dim param_action_customxmlvalidationerrors_item_Index_8 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_customxmlvalidationerrors_item_8.Add(param_action_customxmlvalidationerrors_item_Index_8)
        _actions.Add(action_customxmlvalidationerrors_item_8)
        Dim action_documentinspectors_item_9 As New action_documentinspectors_item(ResolverActionAttributes.None)
        Dim param_action_documentinspectors_item_Index_9 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_documentinspectors_item_9.Add(param_action_documentinspectors_item_Index_9)
        _actions.Add(action_documentinspectors_item_9)
        Dim action_documentlibraryversions_item_10 As New action_documentlibraryversions_item(ResolverActionAttributes.None)
        ' The parameter keeps the name lIndex from the Item signature. Execute reads it by
        ' position through param1, not by name.
        Dim param_action_documentlibraryversions_item_lIndex_10 As New ElementResolverParameter("lIndex", IntegerType.Id, False)
        action_documentlibraryversions_item_10.Add(param_action_documentlibraryversions_item_lIndex_10)
        _actions.Add(action_documentlibraryversions_item_10)
        Dim action_documentproperties_item_11 As New action_documentproperties_item(ResolverActionAttributes.None)
        ' DocumentProperties.Item takes a Variant, so ObjectType lets a script pass either a
        ' position or a property name.
        Dim param_action_documentproperties_item_Index_11 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_documentproperties_item_11.Add(param_action_documentproperties_item_Index_11)
        _actions.Add(action_documentproperties_item_11)
        ' No parameter is registered here because FileDialog's Item takes no argument.
        Dim action_filedialog_item_12 As New action_filedialog_item(ResolverActionAttributes.None)
        _actions.Add(action_filedialog_item_12)
        Dim action_filedialogfilters_item_13 As New action_filedialogfilters_item(ResolverActionAttributes.None)
        Dim param_action_filedialogfilters_item_Index_13 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_filedialogfilters_item_13.Add(param_action_filedialogfilters_item_Index_13)
        _actions.Add(action_filedialogfilters_item_13)
        Dim action_filedialogselecteditems_item_14 As New action_filedialogselecteditems_item(ResolverActionAttributes.None)
        Dim param_action_filedialogselecteditems_item_Index_14 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_filedialogselecteditems_item_14.Add(param_action_filedialogselecteditems_item_Index_14)
        _actions.Add(action_filedialogselecteditems_item_14)
        Dim action_gradientstops_item_15 As New action_gradientstops_item(ResolverActionAttributes.None)
        Dim param_action_gradientstops_item_Index_15 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_gradientstops_item_15.Add(param_action_gradientstops_item_Index_15)
        _actions.Add(action_gradientstops_item_15)
        Dim action_metaproperties_item_16 As New action_metaproperties_item(ResolverActionAttributes.None)
        Dim param_action_metaproperties_item_Index_16 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_metaproperties_item_16.Add(param_action_metaproperties_item_Index_16)
        _actions.Add(action_metaproperties_item_16)
        ' No parameter is registered here because MsoEnvelope's Item takes no argument.
        Dim action_msoenvelope_item_17 As New action_msoenvelope_item(ResolverActionAttributes.None)
        _actions.Add(action_msoenvelope_item_17)
        Dim action_odsocolumns_item_18 As New action_odsocolumns_item(ResolverActionAttributes.None)
        ' The name varIndex comes from the Item signature. Execute still reads the value
        ' through param1.
        Dim param_action_odsocolumns_item_varIndex_18 As New ElementResolverParameter("varIndex", ObjectType.Id, False)
        action_odsocolumns_item_18.Add(param_action_odsocolumns_item_varIndex_18)
        _actions.Add(action_odsocolumns_item_18)
        Dim action_odsofilters_item_19 As New action_odsofilters_item(ResolverActionAttributes.None)
        Dim param_action_odsofilters_item_Index_19 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_odsofilters_item_19.Add(param_action_odsofilters_item_Index_19)
        _actions.Add(action_odsofilters_item_19)
        Dim action_permission_item_20 As New action_permission_item(ResolverActionAttributes.None)
        Dim param_action_permission_item_Index_20 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_permission_item_20.Add(param_action_permission_item_Index_20)
        _actions.Add(action_permission_item_20)
        Dim action_rulerlevels2_item_21 As New action_rulerlevels2_item(ResolverActionAttributes.None)
        Dim param_action_rulerlevels2_item_Index_21 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_rulerlevels2_item_21.Add(param_action_rulerlevels2_item_Index_21)
        _actions.Add(action_rulerlevels2_item_21)
        Dim action_scopefolders_item_22 As New action_scopefolders_item(ResolverActionAttributes.None)
        Dim param_action_scopefolders_item_Index_22 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_scopefolders_item_22.Add(param_action_scopefolders_item_Index_22)
        _actions.Add(action_scopefolders_item_22)
        Dim action_searchfolders_item_23 As New action_searchfolders_item(ResolverActionAttributes.None)
        Dim param_action_searchfolders_item_Index_23 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_searchfolders_item_23.Add(param_action_searchfolders_item_Index_23)
        _actions.Add(action_searchfolders_item_23)
        Dim action_searchscopes_item_24 As New action_searchscopes_item(ResolverActionAttributes.None)
        Dim param_action_searchscopes_item_Index_24 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_searchscopes_item_24.Add(param_action_searchscopes_item_Index_24)
        _actions.Add(action_searchscopes_item_24)
        Dim action_serverpolicy_item_25 As New action_serverpolicy_item(ResolverActionAttributes.None)
        Dim param_action_serverpolicy_item_Index_25 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_serverpolicy_item_25.Add(param_action_serverpolicy_item_Index_25)
        _actions.Add(action_serverpolicy_item_25)
        Dim action_sharedworkspacefiles_item_26 As New action_sharedworkspacefiles_item(ResolverActionAttributes.None)
        Dim param_action_sharedworkspacefiles_item_Index_26 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_sharedworkspacefiles_item_26.Add(param_action_sharedworkspacefiles_item_Index_26)
        _actions.Add(action_sharedworkspacefiles_item_26)
        Dim action_sharedworkspacefolders_item_27 As New action_sharedworkspacefolders_item(ResolverActionAttributes.None)
        Dim param_action_sharedworkspacefolders_item_Index_27 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_sharedworkspacefolders_item_27.Add(param_action_sharedworkspacefolders_item_Index_27)
        _actions.Add(action_sharedworkspacefolders_item_27)
        Dim action_sharedworkspacelinks_item_28 As New action_sharedworkspacelinks_item(ResolverActionAttributes.None)
        Dim param_action_sharedworkspacelinks_item_Index_28 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_sharedworkspacelinks_item_28.Add(param_action_sharedworkspacelinks_item_Index_28)
        _actions.Add(action_sharedworkspacelinks_item_28)
        Dim action_sharedworkspacemembers_item_29 As New action_sharedworkspacemembers_item(ResolverActionAttributes.None)
        Dim param_action_sharedworkspacemembers_item_Index_29 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_sharedworkspacemembers_item_29.Add(param_action_sharedworkspacemembers_item_Index_29)
        _actions.Add(action_sharedworkspacemembers_item_29)
        Dim action_sharedworkspacetasks_item_30 As New action_sharedworkspacetasks_item(ResolverActionAttributes.None)
        Dim param_action_sharedworkspacetasks_item_Index_30 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_sharedworkspacetasks_item_30.Add(param_action_sharedworkspacetasks_item_Index_30)
        _actions.Add(action_sharedworkspacetasks_item_30)
        Dim action_signatureset_item_31 As New action_signatureset_item(ResolverActionAttributes.None)
        ' The name iSig comes from the Item signature. Execute still reads the value through
        ' param1.
        Dim param_action_signatureset_item_iSig_31 As New ElementResolverParameter("iSig", IntegerType.Id, False)
        action_signatureset_item_31.Add(param_action_signatureset_item_iSig_31)
        _actions.Add(action_signatureset_item_31)
        Dim action_tabstops2_item_32 As New action_tabstops2_item(ResolverActionAttributes.None)
        Dim param_action_tabstops2_item_Index_32 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_tabstops2_item_32.Add(param_action_tabstops2_item_Index_32)
        _actions.Add(action_tabstops2_item_32)
        Dim action_textrange2_item_33 As New action_textrange2_item(ResolverActionAttributes.None)
        Dim param_action_textrange2_item_Index_33 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_textrange2_item_33.Add(param_action_textrange2_item_Index_33)
        _actions.Add(action_textrange2_item_33)
        Dim action_themefonts_item_34 As New action_themefonts_item(ResolverActionAttributes.None)
        ' ThemeFonts.Item is indexed by an MsoFontLanguageIndex value, so the parameter
        ' carries that enum's type id instead of a plain integer.
        Dim param_action_themefonts_item_Index_34 As New ElementResolverParameter("Index", OfficeMsoFontLanguageIndexType.Id, False)
        action_themefonts_item_34.Add(param_action_themefonts_item_Index_34)
        _actions.Add(action_themefonts_item_34)
        Dim action_webpagefonts_item_35 As New action_webpagefonts_item(ResolverActionAttributes.None)
        ' WebPageFonts.Item is indexed by an MsoCharacterSet value, so the parameter carries
        ' that enum's type id.
        Dim param_action_webpagefonts_item_Index_35 As New ElementResolverParameter("Index", OfficeMsoCharacterSetType.Id, False)
        action_webpagefonts_item_35.Add(param_action_webpagefonts_item_Index_35)
        _actions.Add(action_webpagefonts_item_35)
        Dim action_workflowtasks_item_36 As New action_workflowtasks_item(ResolverActionAttributes.None)
        Dim param_action_workflowtasks_item_Index_36 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_workflowtasks_item_36.Add(param_action_workflowtasks_item_Index_36)
        _actions.Add(action_workflowtasks_item_36)
        Dim action_workflowtemplates_item_37 As New action_workflowtemplates_item(ResolverActionAttributes.None)
        Dim param_action_workflowtemplates_item_Index_37 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_workflowtemplates_item_37.Add(param_action_workflowtemplates_item_Index_37)
        _actions.Add(action_workflowtemplates_item_37)

    End Sub

    ''' <summary>
    ''' One resolver name covers all 37 actions. They differ only by the subject type id each
    ''' CanHandle tests.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Item"
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated ids with no spaces. Every type id tested by a CanHandle below appears
    ''' here, so a new action's subject id belongs in this string as well as in
    ''' InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCOMAddInsType.Id & "," & OfficeCommandBarControlsType.Id & "," & OfficeCommandBarsType.Id & "," & OfficeCustomXMLNodesType.Id & "," & OfficeCustomXMLPartsType.Id & "," & OfficeCustomXMLPrefixMappingsType.Id & "," & OfficeCustomXMLSchemaCollectionType.Id & "," & OfficeCustomXMLValidationErrorsType.Id & "," & OfficeDocumentInspectorsType.Id & "," & OfficeDocumentLibraryVersionsType.Id & "," & OfficeDocumentPropertiesType.Id & "," & OfficeFileDialogType.Id & "," & OfficeFileDialogFiltersType.Id & "," & OfficeFileDialogSelectedItemsType.Id & "," & OfficeFileTypesType.Id & "," & OfficeGradientStopsType.Id & "," & OfficeMetaPropertiesType.Id & "," & OfficeMsoEnvelopeType.Id & "," & OfficeODSOColumnsType.Id & "," & OfficeODSOFiltersType.Id & "," & OfficePermissionType.Id & "," & OfficeRulerLevels2Type.Id & "," & OfficeScopeFoldersType.Id & "," & OfficeSearchFoldersType.Id & "," & OfficeSearchScopesType.Id & "," & OfficeServerPolicyType.Id & "," & OfficeSharedWorkspaceFilesType.Id & "," & OfficeSharedWorkspaceFoldersType.Id & "," & OfficeSharedWorkspaceLinksType.Id & "," & OfficeSharedWorkspaceMembersType.Id & "," & OfficeSharedWorkspaceTasksType.Id & "," & OfficeSignatureSetType.Id & "," & OfficeTabStops2Type.Id & "," & OfficeTextRange2Type.Id & "," & OfficeThemeFontsType.Id & "," & OfficeWebPageFontsType.Id & "," & OfficeWorkflowTasksType.Id & "," & OfficeWorkflowTemplatesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Each result type is listed once, even where several actions produce it. StringType
    ''' serves filedialog and filedialogselecteditems. ObjectType serves msoenvelope,
    ''' odsocolumns and odsofilters. OfficeScopeFolderType serves scopefolders and
    ''' searchfolders. So 37 actions give 33 entries, and this list cannot be paired with
    ''' SubjectTypeIds by position.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeCOMAddInType.Id & "," & OfficeCommandBarControlType.Id & "," & OfficeCommandBarType.Id & "," & OfficeCustomXMLNodeType.Id & "," & OfficeCustomXMLPartType.Id & "," & OfficeCustomXMLPrefixMappingType.Id & "," & OfficeCustomXMLSchemaType.Id & "," & OfficeCustomXMLValidationErrorType.Id & "," & OfficeDocumentInspectorType.Id & "," & OfficeDocumentLibraryVersionType.Id & "," & OfficeDocumentPropertyType.Id & "," & cyrevan.script.common.StringType.Id & "," & OfficeFileDialogFilterType.Id & "," & OfficeGradientStopType.Id & "," & OfficeMetaPropertyType.Id & "," & cyrevan.script.common.ObjectType.Id & "," & OfficeUserPermissionType.Id & "," & OfficeRulerLevel2Type.Id & "," & OfficeScopeFolderType.Id & "," & OfficeSearchScopeType.Id & "," & OfficePolicyItemType.Id & "," & OfficeSharedWorkspaceFileType.Id & "," & OfficeSharedWorkspaceFolderType.Id & "," & OfficeSharedWorkspaceLinkType.Id & "," & OfficeSharedWorkspaceMemberType.Id & "," & OfficeSharedWorkspaceTaskType.Id & "," & OfficeSignatureType.Id & "," & OfficeTabStop2Type.Id & "," & OfficeTextRange2Type.Id & "," & OfficeThemeFontType.Id & "," & OfficeWebPageFontType.Id & "," & OfficeWorkflowTaskType.Id & "," & OfficeWorkflowTemplateType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance. TypeId returns this same value, so the
    ''' two always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.item"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "item"
        End Get
    End Property

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As COMAddIn
    '------------------------------------------------------------------------
    Public Class action_comaddins_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject id passed here must be the one CanHandle tests, and the result id
            ' must be the wrapper Execute uses. For this action that pair is COMAddIns and
            ' COMAddIn.
            MyBase.New("comaddins", attributes, OfficeCOMAddInsType.Id, OfficeCOMAddInType.Id)
        End Sub

        ''' <summary>
        ''' Matches only when the previous result carries exactly OfficeCOMAddInsType.Id.
        ''' accessor.prev and its result must be set, because both are dereferenced without a
        ''' check. No two actions in this resolver test the same id, so at most one of them
        ''' returns True for a given accessor.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeCOMAddInsType.Id Then
                Return True
            End If
            ' Any other type id returns False, including another Office collection's. No
            ' fallback or partial match is tried.
            Return False
        End Function


        ''' <summary>
        ''' Assumes CanHandle returned True for this accessor, because it reads
        ''' accessor.prev.result.Obj without testing its type again.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            ' param1 is passed on as it came. Any turning of the script value into a
            ' number or key is left to ParseAccessorParam.
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound call on the collection, resolved at run time, which compiles only
            ' with Option Strict Off. An index out of range or an unknown key makes Item
            ' throw. In that case this method sets neither accessor.result nor
            ' accessor.resolved.
            Dim result As Object = target.Item(m_Index)
            ' The result is stored before resolved is set, so resolved is never True next to
            ' an older result. CanHandle methods test the TypeId of a prior result, so this
            ' COMAddIn wrapper decides which actions can act on the add-in next.
            accessor.result = OfficeCOMAddInType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As CommandBarControl
    '------------------------------------------------------------------------
    Public Class action_commandbarcontrols_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject id must match the CanHandle test below, and the result id must match
            ' the wrapper used in Execute.
            MyBase.New("commandbarcontrols", attributes, OfficeCommandBarControlsType.Id, OfficeCommandBarControlType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeCommandBarControlsType.Id; accessor.prev.result must be
        ''' non-null.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeCommandBarControlsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound Item on the controls collection. A bad index or key throws, and then
            ' neither result nor resolved is set.
            Dim result As Object = target.Item(m_Index)
            ' The CommandBarControl wrapper sets the type id that following CanHandle tests
            ' see.
            accessor.result = OfficeCommandBarControlType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As CommandBar
    '------------------------------------------------------------------------
    Public Class action_commandbars_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject CommandBars and result CommandBar must stay in step with CanHandle and
            ' with the wrapper in Execute.
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, OfficeCommandBarType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeCommandBarsType.Id, distinct from the CommandBarControls id
        ''' above, so the two actions never both match.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The index can be a number or a key, because it was registered as ObjectType. A
            ' failed lookup throws from Item.
            Dim result As Object = target.Item(m_Index)
            ' The stored CommandBar wrapper is what a later action tests against.
            accessor.result = OfficeCommandBarType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As CustomXMLNode
    '------------------------------------------------------------------------
    Public Class action_customxmlnodes_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject CustomXMLNodes and result CustomXMLNode must match CanHandle and the
            ' Execute wrapper.
            MyBase.New("customxmlnodes", attributes, OfficeCustomXMLNodesType.Id, OfficeCustomXMLNodeType.Id)
        End Sub

        ''' <summary>
        ''' Matches only the exact CustomXMLNodes id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeCustomXMLNodesType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            ' The raw parameter is turned into the index by ParseAccessorParam. It was
            ' registered as IntegerType for a Long index.
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound Item. An index outside the node list throws, leaving the accessor
            ' unchanged by this method.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a CustomXMLNode so later actions can match on it.
            accessor.result = OfficeCustomXMLNodeType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As CustomXMLPart
    '------------------------------------------------------------------------
    Public Class action_customxmlparts_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject CustomXMLParts and result CustomXMLPart must match CanHandle and the
            ' Execute wrapper.
            MyBase.New("customxmlparts", attributes, OfficeCustomXMLPartsType.Id, OfficeCustomXMLPartType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeCustomXMLPartsType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeCustomXMLPartsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Variant index, registered as ObjectType. An unknown key or position makes Item
            ' throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a CustomXMLPart for later actions.
            accessor.result = OfficeCustomXMLPartType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As CustomXMLPrefixMapping
    '------------------------------------------------------------------------
    Public Class action_customxmlprefixmappings_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject PrefixMappings and result PrefixMapping must match CanHandle and the
            ' Execute wrapper.
            MyBase.New("customxmlprefixmappings", attributes, OfficeCustomXMLPrefixMappingsType.Id, OfficeCustomXMLPrefixMappingType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on the prefix mappings id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeCustomXMLPrefixMappingsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound Item with a Variant index. A failed lookup throws before any state is
            ' stored.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a CustomXMLPrefixMapping for later actions.
            accessor.result = OfficeCustomXMLPrefixMappingType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As CustomXMLSchema
    '------------------------------------------------------------------------
    Public Class action_customxmlschemacollection_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the schema collection, but the result is a single
            ' CustomXMLSchema; the two ids differ.
            MyBase.New("customxmlschemacollection", attributes, OfficeCustomXMLSchemaCollectionType.Id, OfficeCustomXMLSchemaType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeCustomXMLSchemaCollectionType.Id; accessor.prev.result must be
        ''' set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeCustomXMLSchemaCollectionType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound Item with a Variant index. A failed lookup throws before any state is
            ' stored.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a CustomXMLSchema for later actions.
            accessor.result = OfficeCustomXMLSchemaType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As CustomXMLValidationError
    '------------------------------------------------------------------------
    Public Class action_customxmlvalidationerrors_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ValidationErrors and result ValidationError must match CanHandle and the
            ' Execute wrapper.
            MyBase.New("customxmlvalidationerrors", attributes, OfficeCustomXMLValidationErrorsType.Id, OfficeCustomXMLValidationErrorType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on the validation errors id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a CustomXMLValidationError for later actions.
            accessor.result = OfficeCustomXMLValidationErrorType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As DocumentInspector
    '------------------------------------------------------------------------
    Public Class action_documentinspectors_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject DocumentInspectors and result DocumentInspector must match CanHandle and
            ' the Execute wrapper.
            MyBase.New("documentinspectors", attributes, OfficeDocumentInspectorsType.Id, OfficeDocumentInspectorType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeDocumentInspectorsType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeDocumentInspectorsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a DocumentInspector for later actions.
            accessor.result = OfficeDocumentInspectorType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(lIndex As Long) As DocumentLibraryVersion
    '------------------------------------------------------------------------
    Public Class action_documentlibraryversions_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject DocumentLibraryVersions and result DocumentLibraryVersion must match
            ' CanHandle and the Execute wrapper.
            MyBase.New("documentlibraryversions", attributes, OfficeDocumentLibraryVersionsType.Id, OfficeDocumentLibraryVersionType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on the library versions id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeDocumentLibraryVersionsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            ' The local follows the lIndex parameter name, but the value still comes from
            ' param1.
            Dim m_lIndex As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index. A version number outside the collection makes Item throw.
            Dim result As Object = target.Item(m_lIndex)
            ' Wrapped as a DocumentLibraryVersion for later actions.
            accessor.result = OfficeDocumentLibraryVersionType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As DocumentProperty
    '------------------------------------------------------------------------
    Public Class action_documentproperties_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject DocumentProperties and result DocumentProperty must match CanHandle and
            ' the Execute wrapper.
            MyBase.New("documentproperties", attributes, OfficeDocumentPropertiesType.Id, OfficeDocumentPropertyType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeDocumentPropertiesType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeDocumentPropertiesType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The index can be a position or a property name. An unknown name makes Item
            ' throw, and the accessor is left unset.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a DocumentProperty for later actions.
            accessor.result = OfficeDocumentPropertyType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item As String
    '------------------------------------------------------------------------
    Public Class action_filedialog_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type is the common StringType, not an Office type, so what follows
            ' this action works on text.
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, cyrevan.script.common.StringType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeFileDialogType.Id, which is separate from the FileDialogFilters
        ''' and SelectedItems ids, so none of the three overlap.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeFileDialogType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' This Execute ignores param1 entirely, because this action was registered without a
        ''' parameter.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            ' Item is called with no argument and param1 is never read, which matches the
            ' empty parameter list registered for this action.
            Dim result As Object = target.Item()
            ' CStr turns the late-bound value into a String before wrapping. A value that
            ' cannot be converted throws InvalidCastException, and then nothing is stored on
            ' the accessor.
            accessor.result = cyrevan.script.common.StringType.Result(CStr(result))
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As FileDialogFilter
    '------------------------------------------------------------------------
    Public Class action_filedialogfilters_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject FileDialogFilters and result FileDialogFilter must match CanHandle and
            ' the Execute wrapper.
            MyBase.New("filedialogfilters", attributes, OfficeFileDialogFiltersType.Id, OfficeFileDialogFilterType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on the filters collection id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeFileDialogFiltersType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a FileDialogFilter for later actions.
            accessor.result = OfficeFileDialogFilterType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As String
    '------------------------------------------------------------------------
    Public Class action_filedialogselecteditems_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id is StringType, shared with filedialog.
            MyBase.New("filedialogselecteditems", attributes, OfficeFileDialogSelectedItemsType.Id, cyrevan.script.common.StringType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeFileDialogSelectedItemsType.Id; accessor.prev.result must be
        ''' set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeFileDialogSelectedItemsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index into the selected paths. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' CStr converts the selected item to a String. A value that cannot be converted
            ' throws InvalidCastException before anything is stored.
            accessor.result = cyrevan.script.common.StringType.Result(CStr(result))
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As GradientStop
    '------------------------------------------------------------------------
    Public Class action_gradientstops_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject GradientStops and result GradientStop must match CanHandle and the
            ' Execute wrapper.
            MyBase.New("gradientstops", attributes, OfficeGradientStopsType.Id, OfficeGradientStopType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeGradientStopsType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeGradientStopsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a GradientStop for later actions.
            accessor.result = OfficeGradientStopType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As MetaProperty
    '------------------------------------------------------------------------
    Public Class action_metaproperties_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject MetaProperties and result MetaProperty must match CanHandle and the
            ' Execute wrapper.
            MyBase.New("metaproperties", attributes, OfficeMetaPropertiesType.Id, OfficeMetaPropertyType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeMetaPropertiesType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeMetaPropertiesType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Variant index, so a number or a key. A failed lookup throws from Item.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a MetaProperty for later actions.
            accessor.result = OfficeMetaPropertyType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item As Object
    '------------------------------------------------------------------------
    Public Class action_msoenvelope_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id is the generic ObjectType; it is shared with odsocolumns and
            ' odsofilters.
            MyBase.New("msoenvelope", attributes, OfficeMsoEnvelopeType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeMsoEnvelopeType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeMsoEnvelopeType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' No parameter is read, because this action was registered without one.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            ' No argument is passed, which matches the empty parameter list registered for
            ' this action.
            Dim result As Object = target.Item()
            ' The value is wrapped as plain ObjectType, so later steps see only ObjectType,
            ' not an Office type.
            accessor.result = cyrevan.script.common.ObjectType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(varIndex As Variant) As Object
    '------------------------------------------------------------------------
    Public Class action_odsocolumns_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id is the generic ObjectType, so only type-agnostic actions can
            ' follow a column.
            MyBase.New("odsocolumns", attributes, OfficeODSOColumnsType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeODSOColumnsType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeODSOColumnsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            ' The local follows the varIndex name, but the value still comes from param1.
            Dim m_varIndex As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Variant index, so a number or a column key. A failed lookup throws from Item.
            Dim result As Object = target.Item(m_varIndex)
            ' The column comes back as plain ObjectType, so later steps get no Office-specific
            ' type from it.
            accessor.result = cyrevan.script.common.ObjectType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As Object
    '------------------------------------------------------------------------
    Public Class action_odsofilters_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id is the generic ObjectType, as for odsocolumns.
            MyBase.New("odsofilters", attributes, OfficeODSOFiltersType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeODSOFiltersType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeODSOFiltersType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' The filter comes back as plain ObjectType, like the odsocolumns result.
            accessor.result = cyrevan.script.common.ObjectType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As UserPermission
    '------------------------------------------------------------------------
    Public Class action_permission_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is Permission itself, and the result is a UserPermission entry
            ' inside it.
            MyBase.New("permission", attributes, OfficePermissionType.Id, OfficeUserPermissionType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficePermissionType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficePermissionType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Variant index, so a number or a key. A failed lookup throws from Item.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a UserPermission for later actions.
            accessor.result = OfficeUserPermissionType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As RulerLevel2
    '------------------------------------------------------------------------
    Public Class action_rulerlevels2_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject RulerLevels2 and result RulerLevel2 must match CanHandle and the Execute
            ' wrapper.
            MyBase.New("rulerlevels2", attributes, OfficeRulerLevels2Type.Id, OfficeRulerLevel2Type.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeRulerLevels2Type.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeRulerLevels2Type.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Variant index, registered as ObjectType. A failed lookup throws from Item.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a RulerLevel2 for later actions.
            accessor.result = OfficeRulerLevel2Type.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As ScopeFolder
    '------------------------------------------------------------------------
    Public Class action_scopefolders_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ScopeFolders and result ScopeFolder; the result id is shared with
            ' searchfolders.
            MyBase.New("scopefolders", attributes, OfficeScopeFoldersType.Id, OfficeScopeFolderType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeScopeFoldersType.Id, distinct from the SearchFolders id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeScopeFoldersType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a ScopeFolder, the same result type searchfolders produces.
            accessor.result = OfficeScopeFolderType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As ScopeFolder
    '------------------------------------------------------------------------
    Public Class action_searchfolders_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' SearchFolders yields ScopeFolder items, the same result id as scopefolders. Both
            ' actions therefore lead to the same set of following actions.
            MyBase.New("searchfolders", attributes, OfficeSearchFoldersType.Id, OfficeScopeFolderType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeSearchFoldersType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeSearchFoldersType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' The same wrapper as in action_scopefolders_item, so a search folder and a scope
            ' folder are indistinguishable to later steps.
            accessor.result = OfficeScopeFolderType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As SearchScope
    '------------------------------------------------------------------------
    Public Class action_searchscopes_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject SearchScopes and result SearchScope must match CanHandle and the Execute
            ' wrapper.
            MyBase.New("searchscopes", attributes, OfficeSearchScopesType.Id, OfficeSearchScopeType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeSearchScopesType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeSearchScopesType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a SearchScope for later actions.
            accessor.result = OfficeSearchScopeType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As PolicyItem
    '------------------------------------------------------------------------
    Public Class action_serverpolicy_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is ServerPolicy, and the result is a PolicyItem.
            MyBase.New("serverpolicy", attributes, OfficeServerPolicyType.Id, OfficePolicyItemType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeServerPolicyType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeServerPolicyType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Variant index, so a number or a key. A failed lookup throws from Item.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a PolicyItem for later actions.
            accessor.result = OfficePolicyItemType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As SharedWorkspaceFile
    '------------------------------------------------------------------------
    Public Class action_sharedworkspacefiles_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject SharedWorkspaceFiles and result SharedWorkspaceFile must match CanHandle
            ' and the Execute wrapper.
            MyBase.New("sharedworkspacefiles", attributes, OfficeSharedWorkspaceFilesType.Id, OfficeSharedWorkspaceFileType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on the shared workspace files id; the four sibling workspace collections
        ''' each use their own id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFilesType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a SharedWorkspaceFile for later actions.
            accessor.result = OfficeSharedWorkspaceFileType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As SharedWorkspaceFolder
    '------------------------------------------------------------------------
    Public Class action_sharedworkspacefolders_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject SharedWorkspaceFolders and result SharedWorkspaceFolder must match
            ' CanHandle and the Execute wrapper.
            MyBase.New("sharedworkspacefolders", attributes, OfficeSharedWorkspaceFoldersType.Id, OfficeSharedWorkspaceFolderType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on the shared workspace folders id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFoldersType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a SharedWorkspaceFolder for later actions.
            accessor.result = OfficeSharedWorkspaceFolderType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As SharedWorkspaceLink
    '------------------------------------------------------------------------
    Public Class action_sharedworkspacelinks_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject SharedWorkspaceLinks and result SharedWorkspaceLink must match CanHandle
            ' and the Execute wrapper.
            MyBase.New("sharedworkspacelinks", attributes, OfficeSharedWorkspaceLinksType.Id, OfficeSharedWorkspaceLinkType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on the shared workspace links id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinksType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a SharedWorkspaceLink for later actions.
            accessor.result = OfficeSharedWorkspaceLinkType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As SharedWorkspaceMember
    '------------------------------------------------------------------------
    Public Class action_sharedworkspacemembers_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject SharedWorkspaceMembers and result SharedWorkspaceMember must match
            ' CanHandle and the Execute wrapper.
            MyBase.New("sharedworkspacemembers", attributes, OfficeSharedWorkspaceMembersType.Id, OfficeSharedWorkspaceMemberType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on the shared workspace members id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceMembersType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a SharedWorkspaceMember for later actions.
            accessor.result = OfficeSharedWorkspaceMemberType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As SharedWorkspaceTask
    '------------------------------------------------------------------------
    Public Class action_sharedworkspacetasks_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject SharedWorkspaceTasks and result SharedWorkspaceTask must match CanHandle
            ' and the Execute wrapper.
            MyBase.New("sharedworkspacetasks", attributes, OfficeSharedWorkspaceTasksType.Id, OfficeSharedWorkspaceTaskType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on the shared workspace tasks id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTasksType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a SharedWorkspaceTask for later actions.
            accessor.result = OfficeSharedWorkspaceTaskType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(iSig As Long) As Signature
    '------------------------------------------------------------------------
    Public Class action_signatureset_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is SignatureSet, and the result is a single Signature.
            MyBase.New("signatureset", attributes, OfficeSignatureSetType.Id, OfficeSignatureType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeSignatureSetType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeSignatureSetType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            ' The local follows the iSig name, but the value still comes from param1.
            Dim m_iSig As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_iSig)
            ' Wrapped as a Signature for later actions.
            accessor.result = OfficeSignatureType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As TabStop2
    '------------------------------------------------------------------------
    Public Class action_tabstops2_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject TabStops2 and result TabStop2 must match CanHandle and the Execute
            ' wrapper.
            MyBase.New("tabstops2", attributes, OfficeTabStops2Type.Id, OfficeTabStop2Type.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeTabStops2Type.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeTabStops2Type.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Variant index, registered as ObjectType. A failed lookup throws from Item.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a TabStop2 for later actions.
            accessor.result = OfficeTabStop2Type.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Variant) As TextRange2
    '------------------------------------------------------------------------
    Public Class action_textrange2_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result are the same id, so the range returned by Item matches this
            ' action's CanHandle again and item can be chained on it.
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeTextRange2Type.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeTabStops2Type.Id's neighbour OfficeTextRange2Type.Id. A result
        ''' of this same action therefore passes this test too.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Variant index, registered as ObjectType. A failed lookup throws from Item.
            Dim result As Object = target.Item(m_Index)
            ' Wrapping in OfficeTextRange2Type keeps the result a TextRange2, which is the
            ' type this action's CanHandle tests.
            accessor.result = OfficeTextRange2Type.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As MsoFontLanguageIndex) As ThemeFont
    '------------------------------------------------------------------------
    Public Class action_themefonts_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ThemeFonts and result ThemeFont must match CanHandle and the Execute
            ' wrapper.
            MyBase.New("themefonts", attributes, OfficeThemeFontsType.Id, OfficeThemeFontType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeThemeFontsType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeThemeFontsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            ' The parameter was registered with the MsoFontLanguageIndex type id, and its
            ' value reaches Item as ParseAccessorParam returns it.
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound Item. A language index the collection does not accept makes it throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a ThemeFont for later actions.
            accessor.result = OfficeThemeFontType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As MsoCharacterSet) As WebPageFont
    '------------------------------------------------------------------------
    Public Class action_webpagefonts_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject WebPageFonts and result WebPageFont must match CanHandle and the Execute
            ' wrapper.
            MyBase.New("webpagefonts", attributes, OfficeWebPageFontsType.Id, OfficeWebPageFontType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeWebPageFontsType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeWebPageFontsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            ' The parameter was registered with the MsoCharacterSet type id, and its value
            ' reaches Item as ParseAccessorParam returns it.
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound Item. A character set the collection does not accept makes it throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a WebPageFont for later actions.
            accessor.result = OfficeWebPageFontType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As WorkflowTask
    '------------------------------------------------------------------------
    Public Class action_workflowtasks_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject WorkflowTasks and result WorkflowTask must match CanHandle and the
            ' Execute wrapper.
            MyBase.New("workflowtasks", attributes, OfficeWorkflowTasksType.Id, OfficeWorkflowTaskType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeWorkflowTasksType.Id, distinct from the WorkflowTemplates id
        ''' below.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeWorkflowTasksType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a WorkflowTask for later actions.
            accessor.result = OfficeWorkflowTaskType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------
    ' Action:
    '   item(Index As Long) As WorkflowTemplate
    '------------------------------------------------------------------------
    Public Class action_workflowtemplates_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject WorkflowTemplates and result WorkflowTemplate must match CanHandle and
            ' the Execute wrapper.
            MyBase.New("workflowtemplates", attributes, OfficeWorkflowTemplatesType.Id, OfficeWorkflowTemplateType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeWorkflowTemplatesType.Id; accessor.prev.result must be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '
            ' check the current context to see if the current resolver can handle
            ' information provided by the current context.
            ' actions will be called sequencially so only one action's CanHandle
            ' should return True
            '
            If accessor.prev.result.TypeId = OfficeWorkflowTemplatesType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '
            ' resolve the action --- no need to call target.Resolve
            ' for accessors, obj can be provided in param list
            '
            Dim target As Object = accessor.prev.result.Obj
            Dim m_Index As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A Long index, registered as IntegerType. An index out of range makes Item throw.
            Dim result As Object = target.Item(m_Index)
            ' Wrapped as a WorkflowTemplate for later actions.
            accessor.result = OfficeWorkflowTemplateType.Result(result)
            '*****************************************************************
            ' Presets resolved to True as it is default to True. 
            '
            accessor.resolved = True
            '*****************************************************************
            Return accessor.result
        End Function

    End Class

End Class
