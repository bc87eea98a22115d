' Registers a resolver named Parent that MEF discovers through its IElementResolver export and
' that covers a long list of Office object types. InitializeMetadata fills the inherited _actions
' list with one parent action per Office type. SubjectTypeIds lists the ids of those same types as
' one comma-separated string, in the same order. ResultTypeIds names the two result types: the
' generic object type and the command bar type. The shared Id and the instance TypeId return the
' same key, so code that holds only the class and code that holds an instance agree on it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class ParentResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' MEF builds the exported part through this parameterless constructor, because no constructor
    ''' is marked for importing. It does no work and leaves all setup to the InitializeMetadata
    ''' override.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Appends 71 action objects to the inherited _actions list, one for each subject type, each
    ''' built with the same argument 0. The entries follow the order of SubjectTypeIds, so each type
    ''' listed there can be matched to its action here. When adding a type, add both its action here
    ''' and its Id there so the two lists stay aligned.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' Each local exists only to be added on the next line. Its name matches its class, so each
        ' pair of lines reads as one registration.
        Dim action_bulletformat2_parent As New action_bulletformat2_parent(0)
        _actions.Add(action_bulletformat2_parent)

        Dim action_comaddin_parent As New action_comaddin_parent(0)
        _actions.Add(action_comaddin_parent)

        Dim action_comaddins_parent As New action_comaddins_parent(0)
        _actions.Add(action_comaddins_parent)

        Dim action_commandbar_parent As New action_commandbar_parent(0)
        _actions.Add(action_commandbar_parent)

        Dim action_commandbarbutton_parent As New action_commandbarbutton_parent(0)
        _actions.Add(action_commandbarbutton_parent)

        Dim action_commandbarcombobox_parent As New action_commandbarcombobox_parent(0)
        _actions.Add(action_commandbarcombobox_parent)

        Dim action_commandbarcontrol_parent As New action_commandbarcontrol_parent(0)
        _actions.Add(action_commandbarcontrol_parent)

        Dim action_commandbarcontrols_parent As New action_commandbarcontrols_parent(0)
        _actions.Add(action_commandbarcontrols_parent)

        Dim action_commandbarpopup_parent As New action_commandbarpopup_parent(0)
        _actions.Add(action_commandbarpopup_parent)

        Dim action_commandbars_parent As New action_commandbars_parent(0)
        _actions.Add(action_commandbars_parent)

        ' Most types appear as an item and collection pair, such as node and nodes or part and
        ' parts. Each half gets its own action, matching the separate ids in SubjectTypeIds.
        Dim action_customxmlnode_parent As New action_customxmlnode_parent(0)
        _actions.Add(action_customxmlnode_parent)

        Dim action_customxmlnodes_parent As New action_customxmlnodes_parent(0)
        _actions.Add(action_customxmlnodes_parent)

        Dim action_customxmlpart_parent As New action_customxmlpart_parent(0)
        _actions.Add(action_customxmlpart_parent)

        Dim action_customxmlparts_parent As New action_customxmlparts_parent(0)
        _actions.Add(action_customxmlparts_parent)

        Dim action_customxmlprefixmapping_parent As New action_customxmlprefixmapping_parent(0)
        _actions.Add(action_customxmlprefixmapping_parent)

        Dim action_customxmlprefixmappings_parent As New action_customxmlprefixmappings_parent(0)
        _actions.Add(action_customxmlprefixmappings_parent)

        Dim action_customxmlschema_parent As New action_customxmlschema_parent(0)
        _actions.Add(action_customxmlschema_parent)

        Dim action_customxmlschemacollection_parent As New action_customxmlschemacollection_parent(0)
        _actions.Add(action_customxmlschemacollection_parent)

        Dim action_customxmlvalidationerror_parent As New action_customxmlvalidationerror_parent(0)
        _actions.Add(action_customxmlvalidationerror_parent)

        Dim action_customxmlvalidationerrors_parent As New action_customxmlvalidationerrors_parent(0)
        _actions.Add(action_customxmlvalidationerrors_parent)

        Dim action_documentinspector_parent As New action_documentinspector_parent(0)
        _actions.Add(action_documentinspector_parent)

        Dim action_documentinspectors_parent As New action_documentinspectors_parent(0)
        _actions.Add(action_documentinspectors_parent)

        Dim action_documentlibraryversion_parent As New action_documentlibraryversion_parent(0)
        _actions.Add(action_documentlibraryversion_parent)

        Dim action_documentlibraryversions_parent As New action_documentlibraryversions_parent(0)
        _actions.Add(action_documentlibraryversions_parent)

        Dim action_documentproperties_parent As New action_documentproperties_parent(0)
        _actions.Add(action_documentproperties_parent)

        Dim action_documentproperty_parent As New action_documentproperty_parent(0)
        _actions.Add(action_documentproperty_parent)

        Dim action_filedialog_parent As New action_filedialog_parent(0)
        _actions.Add(action_filedialog_parent)

        Dim action_filedialogfilter_parent As New action_filedialogfilter_parent(0)
        _actions.Add(action_filedialogfilter_parent)

        Dim action_filedialogfilters_parent As New action_filedialogfilters_parent(0)
        _actions.Add(action_filedialogfilters_parent)

        Dim action_filedialogselecteditems_parent As New action_filedialogselecteditems_parent(0)
        _actions.Add(action_filedialogselecteditems_parent)

        ' The types whose names end in 2, such as Font2, ParagraphFormat2, Ruler2, TabStop2 and
        ' TextRange2, keep that digit in both the action class and the type class. Search for the
        ' exact name when matching them across the two lists.
        Dim action_font2_parent As New action_font2_parent(0)
        _actions.Add(action_font2_parent)

        Dim action_languagesettings_parent As New action_languagesettings_parent(0)
        _actions.Add(action_languagesettings_parent)

        Dim action_metaproperties_parent As New action_metaproperties_parent(0)
        _actions.Add(action_metaproperties_parent)

        Dim action_metaproperty_parent As New action_metaproperty_parent(0)
        _actions.Add(action_metaproperty_parent)

        Dim action_msoenvelope_parent As New action_msoenvelope_parent(0)
        _actions.Add(action_msoenvelope_parent)

        Dim action_odsocolumn_parent As New action_odsocolumn_parent(0)
        _actions.Add(action_odsocolumn_parent)

        Dim action_odsocolumns_parent As New action_odsocolumns_parent(0)
        _actions.Add(action_odsocolumns_parent)

        Dim action_odsofilter_parent As New action_odsofilter_parent(0)
        _actions.Add(action_odsofilter_parent)

        Dim action_odsofilters_parent As New action_odsofilters_parent(0)
        _actions.Add(action_odsofilters_parent)

        Dim action_officetheme_parent As New action_officetheme_parent(0)
        _actions.Add(action_officetheme_parent)

        Dim action_paragraphformat2_parent As New action_paragraphformat2_parent(0)
        _actions.Add(action_paragraphformat2_parent)

        Dim action_permission_parent As New action_permission_parent(0)
        _actions.Add(action_permission_parent)

        Dim action_policyitem_parent As New action_policyitem_parent(0)
        _actions.Add(action_policyitem_parent)

        Dim action_ruler2_parent As New action_ruler2_parent(0)
        _actions.Add(action_ruler2_parent)

        Dim action_rulerlevel2_parent As New action_rulerlevel2_parent(0)
        _actions.Add(action_rulerlevel2_parent)

        Dim action_rulerlevels2_parent As New action_rulerlevels2_parent(0)
        _actions.Add(action_rulerlevels2_parent)

        Dim action_serverpolicy_parent As New action_serverpolicy_parent(0)
        _actions.Add(action_serverpolicy_parent)

        ' The eleven shared workspace actions run from the workspace itself through its files,
        ' folders, links, members and tasks, again in item and collection pairs, matching the same
        ' block in SubjectTypeIds.
        Dim action_sharedworkspace_parent As New action_sharedworkspace_parent(0)
        _actions.Add(action_sharedworkspace_parent)

        Dim action_sharedworkspacefile_parent As New action_sharedworkspacefile_parent(0)
        _actions.Add(action_sharedworkspacefile_parent)

        Dim action_sharedworkspacefiles_parent As New action_sharedworkspacefiles_parent(0)
        _actions.Add(action_sharedworkspacefiles_parent)

        Dim action_sharedworkspacefolder_parent As New action_sharedworkspacefolder_parent(0)
        _actions.Add(action_sharedworkspacefolder_parent)

        Dim action_sharedworkspacefolders_parent As New action_sharedworkspacefolders_parent(0)
        _actions.Add(action_sharedworkspacefolders_parent)

        Dim action_sharedworkspacelink_parent As New action_sharedworkspacelink_parent(0)
        _actions.Add(action_sharedworkspacelink_parent)

        Dim action_sharedworkspacelinks_parent As New action_sharedworkspacelinks_parent(0)
        _actions.Add(action_sharedworkspacelinks_parent)

        Dim action_sharedworkspacemember_parent As New action_sharedworkspacemember_parent(0)
        _actions.Add(action_sharedworkspacemember_parent)

        Dim action_sharedworkspacemembers_parent As New action_sharedworkspacemembers_parent(0)
        _actions.Add(action_sharedworkspacemembers_parent)

        Dim action_sharedworkspacetask_parent As New action_sharedworkspacetask_parent(0)
        _actions.Add(action_sharedworkspacetask_parent)

        Dim action_sharedworkspacetasks_parent As New action_sharedworkspacetasks_parent(0)
        _actions.Add(action_sharedworkspacetasks_parent)

        Dim action_signature_parent As New action_signature_parent(0)
        _actions.Add(action_signature_parent)

        Dim action_signatureset_parent As New action_signatureset_parent(0)
        _actions.Add(action_signatureset_parent)

        Dim action_sync_parent As New action_sync_parent(0)
        _actions.Add(action_sync_parent)

        Dim action_tabstop2_parent As New action_tabstop2_parent(0)
        _actions.Add(action_tabstop2_parent)

        Dim action_tabstops2_parent As New action_tabstops2_parent(0)
        _actions.Add(action_tabstops2_parent)

        Dim action_textrange2_parent As New action_textrange2_parent(0)
        _actions.Add(action_textrange2_parent)

        Dim action_themecolor_parent As New action_themecolor_parent(0)
        _actions.Add(action_themecolor_parent)

        Dim action_themecolorscheme_parent As New action_themecolorscheme_parent(0)
        _actions.Add(action_themecolorscheme_parent)

        Dim action_themeeffectscheme_parent As New action_themeeffectscheme_parent(0)
        _actions.Add(action_themeeffectscheme_parent)

        Dim action_themefont_parent As New action_themefont_parent(0)
        _actions.Add(action_themefont_parent)

        Dim action_themefonts_parent As New action_themefonts_parent(0)
        _actions.Add(action_themefonts_parent)

        Dim action_themefontscheme_parent As New action_themefontscheme_parent(0)
        _actions.Add(action_themefontscheme_parent)

        ' UserPermission is the last action here and also the last id in SubjectTypeIds, the only
        ' one with no comma after it. A type appended after it goes at the end of both lists, and
        ' the previous last id then needs a comma.
        Dim action_userpermission_parent As New action_userpermission_parent(0)
        _actions.Add(action_userpermission_parent)

    End Sub

    ''' <summary>
    ''' Fixed label for this resolver. It differs from Id, which is lowercase and carries the
    ''' office. prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Parent"
        End Get
    End Property

    ''' <summary>
    ''' Concatenates each type's Id() with one comma between neighbours and none after the last,
    ''' giving a single string of 71 ids. If the first two ids were A and B, the string would begin
    ''' A,B, and would end with the UserPermission id. The getter rebuilds the string on every read,
    ''' calling each Id() again.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The & and line-continuation form keeps one type per line. A missing comma between
            ' two entries would fuse their ids into one unknown id rather than raise an error, so
            ' check both the commas and the order when editing.
            Return OfficeBulletFormat2Type.Id() & "," & _
            OfficeCOMAddInType.Id() & "," & _
            OfficeCOMAddInsType.Id() & "," & _
            OfficeCommandBarType.Id() & "," & _
            OfficeCommandBarButtonType.Id() & "," & _
            OfficeCommandBarComboBoxType.Id() & "," & _
            OfficeCommandBarControlType.Id() & "," & _
            OfficeCommandBarControlsType.Id() & "," & _
            OfficeCommandBarPopupType.Id() & "," & _
            OfficeCommandBarsType.Id() & "," & _
            OfficeCustomXMLNodeType.Id() & "," & _
            OfficeCustomXMLNodesType.Id() & "," & _
            OfficeCustomXMLPartType.Id() & "," & _
            OfficeCustomXMLPartsType.Id() & "," & _
            OfficeCustomXMLPrefixMappingType.Id() & "," & _
            OfficeCustomXMLPrefixMappingsType.Id() & "," & _
            OfficeCustomXMLSchemaType.Id() & "," & _
            OfficeCustomXMLSchemaCollectionType.Id() & "," & _
            OfficeCustomXMLValidationErrorType.Id() & "," & _
            OfficeCustomXMLValidationErrorsType.Id() & "," & _
            OfficeDocumentInspectorType.Id() & "," & _
            OfficeDocumentInspectorsType.Id() & "," & _
            OfficeDocumentLibraryVersionType.Id() & "," & _
            OfficeDocumentLibraryVersionsType.Id() & "," & _
            OfficeDocumentPropertiesType.Id() & "," & _
            OfficeDocumentPropertyType.Id() & "," & _
            OfficeFileDialogType.Id() & "," & _
            OfficeFileDialogFilterType.Id() & "," & _
            OfficeFileDialogFiltersType.Id() & "," & _
            OfficeFileDialogSelectedItemsType.Id() & "," & _
            OfficeFont2Type.Id() & "," & _
            OfficeLanguageSettingsType.Id() & "," & _
            OfficeMetaPropertiesType.Id() & "," & _
            OfficeMetaPropertyType.Id() & "," & _
            OfficeMsoEnvelopeType.Id() & "," & _
            OfficeODSOColumnType.Id() & "," & _
            OfficeODSOColumnsType.Id() & "," & _
            OfficeODSOFilterType.Id() & "," & _
            OfficeODSOFiltersType.Id() & "," & _
            OfficeOfficeThemeType.Id() & "," & _
            OfficeParagraphFormat2Type.Id() & "," & _
            OfficePermissionType.Id() & "," & _
            OfficePolicyItemType.Id() & "," & _
            OfficeRuler2Type.Id() & "," & _
            OfficeRulerLevel2Type.Id() & "," & _
            OfficeRulerLevels2Type.Id() & "," & _
            OfficeServerPolicyType.Id() & "," & _
            OfficeSharedWorkspaceType.Id() & "," & _
            OfficeSharedWorkspaceFileType.Id() & "," & _
            OfficeSharedWorkspaceFilesType.Id() & "," & _
            OfficeSharedWorkspaceFolderType.Id() & "," & _
            OfficeSharedWorkspaceFoldersType.Id() & "," & _
            OfficeSharedWorkspaceLinkType.Id() & "," & _
            OfficeSharedWorkspaceLinksType.Id() & "," & _
            OfficeSharedWorkspaceMemberType.Id() & "," & _
            OfficeSharedWorkspaceMembersType.Id() & "," & _
            OfficeSharedWorkspaceTaskType.Id() & "," & _
            OfficeSharedWorkspaceTasksType.Id() & "," & _
            OfficeSignatureType.Id() & "," & _
            OfficeSignatureSetType.Id() & "," & _
            OfficeSyncType.Id() & "," & _
            OfficeTabStop2Type.Id() & "," & _
            OfficeTabStops2Type.Id() & "," & _
            OfficeTextRange2Type.Id() & "," & _
            OfficeThemeColorType.Id() & "," & _
            OfficeThemeColorSchemeType.Id() & "," & _
            OfficeThemeEffectSchemeType.Id() & "," & _
            OfficeThemeFontType.Id() & "," & _
            OfficeThemeFontsType.Id() & "," & _
            OfficeThemeFontSchemeType.Id() & "," & _
            OfficeUserPermissionType.Id()
        End Get
    End Property


    ''' <summary>
    ''' Joins exactly two ids with one comma: the generic ObjectType id first, then the command bar
    ''' id. The command bar id also appears among the subject ids, so that type is listed on both
    ''' sides.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id() & "," & _
                   OfficeCommandBarType.Id()
        End Get
    End Property

    ''' <summary>
    ''' Shared so callers can read the key without an instance. TypeId below returns this same
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.parent"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id instead of repeating the literal, so changing the key in one place
    ''' updates both properties.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ParentResolver.Id
        End Get
    End Property

    ''' <summary>
    ''' Returns one lowercase key, the same word as Name and as the part of Id after the office.
    ''' prefix.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "parent"
        End Get
    End Property

End Class
