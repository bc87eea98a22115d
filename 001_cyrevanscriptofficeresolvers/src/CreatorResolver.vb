' Reads a member named Creator from script values whose type id belongs to a long list of wrapped
' object types, and yields an integer-typed result. The resolver is exported to MEF under the
' IElementResolver contract. It registers one nested action per subject type in InitializeMetadata
' and advertises the same ids, in the same order, through SubjectTypeIds. An action's CanHandle
' compares the type id of the accessor's previous result with the one id it was built for. Execute
' then reads Creator from the wrapped object by late binding, wraps it with IntegerType.Result,
' stores it on the accessor and marks the step resolved.
Imports cyrevan.script.common

Imports System.ComponentModel.Composition

''' <summary>
''' MEF finds this part through the IElementResolver contract. The class declares no constructor, so
''' composition uses the public parameterless one that the compiler supplies.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class CreatorResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' Fills the inherited _actions list with one instance of each nested action, 92 Add calls in
    ''' all, each passing Nothing for the attributes argument. Supporting another type takes three
    ''' edits kept in step: a nested class, a registration here, and an id appended to
    ''' SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Each action's CanHandle tests a different type id. As long as the Id values of these
        ' types are distinct, a given previous result matches at most one of the registered
        ' actions.
        _actions.Add(New action_bulletformat2_creator(Nothing))
        _actions.Add(New action_comaddin_creator(Nothing))
        _actions.Add(New action_comaddins_creator(Nothing))
        _actions.Add(New action_commandbar_creator(Nothing))
        _actions.Add(New action_commandbarbutton_creator(Nothing))
        _actions.Add(New action_commandbarcombobox_creator(Nothing))
        _actions.Add(New action_commandbarcontrol_creator(Nothing))
        _actions.Add(New action_commandbarcontrols_creator(Nothing))
        _actions.Add(New action_commandbarpopup_creator(Nothing))
        _actions.Add(New action_commandbars_creator(Nothing))
        _actions.Add(New action_customxmlnode_creator(Nothing))
        _actions.Add(New action_customxmlnodes_creator(Nothing))
        _actions.Add(New action_customxmlpart_creator(Nothing))
        _actions.Add(New action_customxmlparts_creator(Nothing))
        _actions.Add(New action_customxmlprefixmapping_creator(Nothing))
        _actions.Add(New action_customxmlprefixmappings_creator(Nothing))
        _actions.Add(New action_customxmlschema_creator(Nothing))
        _actions.Add(New action_customxmlschemacollection_creator(Nothing))
        _actions.Add(New action_customxmlvalidationerror_creator(Nothing))
        _actions.Add(New action_customxmlvalidationerrors_creator(Nothing))
        _actions.Add(New action_documentinspector_creator(Nothing))
        _actions.Add(New action_documentinspectors_creator(Nothing))
        _actions.Add(New action_documentlibraryversion_creator(Nothing))
        _actions.Add(New action_documentlibraryversions_creator(Nothing))
        _actions.Add(New action_documentproperties_creator(Nothing))
        _actions.Add(New action_documentproperty_creator(Nothing))
        _actions.Add(New action_filedialog_creator(Nothing))
        _actions.Add(New action_filedialogfilter_creator(Nothing))
        _actions.Add(New action_filedialogfilters_creator(Nothing))
        _actions.Add(New action_filedialogselecteditems_creator(Nothing))
        _actions.Add(New action_filetypes_creator(Nothing))
        _actions.Add(New action_font2_creator(Nothing))
        _actions.Add(New action_glowformat_creator(Nothing))
        _actions.Add(New action_gradientstop_creator(Nothing))
        _actions.Add(New action_gradientstops_creator(Nothing))
        _actions.Add(New action_languagesettings_creator(Nothing))
        _actions.Add(New action_metaproperties_creator(Nothing))
        _actions.Add(New action_metaproperty_creator(Nothing))
        _actions.Add(New action_newfile_creator(Nothing))
        _actions.Add(New action_odsocolumn_creator(Nothing))
        _actions.Add(New action_odsocolumns_creator(Nothing))
        _actions.Add(New action_odsofilter_creator(Nothing))
        _actions.Add(New action_odsofilters_creator(Nothing))
        _actions.Add(New action_officetheme_creator(Nothing))
        _actions.Add(New action_paragraphformat2_creator(Nothing))
        _actions.Add(New action_permission_creator(Nothing))
        _actions.Add(New action_policyitem_creator(Nothing))
        _actions.Add(New action_reflectionformat_creator(Nothing))
        _actions.Add(New action_ruler2_creator(Nothing))
        _actions.Add(New action_rulerlevel2_creator(Nothing))
        _actions.Add(New action_rulerlevels2_creator(Nothing))
        _actions.Add(New action_scopefolder_creator(Nothing))
        _actions.Add(New action_scopefolders_creator(Nothing))
        _actions.Add(New action_searchfolders_creator(Nothing))
        _actions.Add(New action_searchscope_creator(Nothing))
        _actions.Add(New action_searchscopes_creator(Nothing))
        _actions.Add(New action_serverpolicy_creator(Nothing))
        _actions.Add(New action_sharedworkspace_creator(Nothing))
        _actions.Add(New action_sharedworkspacefile_creator(Nothing))
        _actions.Add(New action_sharedworkspacefiles_creator(Nothing))
        _actions.Add(New action_sharedworkspacefolder_creator(Nothing))
        _actions.Add(New action_sharedworkspacefolders_creator(Nothing))
        _actions.Add(New action_sharedworkspacelink_creator(Nothing))
        _actions.Add(New action_sharedworkspacelinks_creator(Nothing))
        _actions.Add(New action_sharedworkspacemember_creator(Nothing))
        _actions.Add(New action_sharedworkspacemembers_creator(Nothing))
        _actions.Add(New action_sharedworkspacetask_creator(Nothing))
        _actions.Add(New action_sharedworkspacetasks_creator(Nothing))
        _actions.Add(New action_signature_creator(Nothing))
        _actions.Add(New action_signatureinfo_creator(Nothing))
        _actions.Add(New action_signatureset_creator(Nothing))
        _actions.Add(New action_signaturesetup_creator(Nothing))
        _actions.Add(New action_smartdocument_creator(Nothing))
        _actions.Add(New action_softedgeformat_creator(Nothing))
        _actions.Add(New action_sync_creator(Nothing))
        _actions.Add(New action_tabstop2_creator(Nothing))
        _actions.Add(New action_tabstops2_creator(Nothing))
        _actions.Add(New action_textcolumn2_creator(Nothing))
        _actions.Add(New action_textrange2_creator(Nothing))
        _actions.Add(New action_themecolor_creator(Nothing))
        _actions.Add(New action_themecolorscheme_creator(Nothing))
        _actions.Add(New action_themeeffectscheme_creator(Nothing))
        _actions.Add(New action_themefont_creator(Nothing))
        _actions.Add(New action_themefonts_creator(Nothing))
        _actions.Add(New action_themefontscheme_creator(Nothing))
        _actions.Add(New action_userpermission_creator(Nothing))
        _actions.Add(New action_webpagefont_creator(Nothing))
        _actions.Add(New action_webpagefonts_creator(Nothing))
        _actions.Add(New action_workflowtask_creator(Nothing))
        _actions.Add(New action_workflowtasks_creator(Nothing))
        _actions.Add(New action_workflowtemplate_creator(Nothing))
        _actions.Add(New action_workflowtemplates_creator(Nothing))
    End Sub

    ''' <summary>
    ''' This display name is a separate string from TypeId ("office.creator") and ImageKeys
    ''' ("creator"). Lookups by identifier go through Id or TypeId, not through this value.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Creator"
        End Get
    End Property

    ''' <summary>
    ''' Builds one comma-separated string by concatenating the type Ids with "," between neighbours.
    ''' The last term has no separator after it, so three ids A, B and C give "A,B,C". The string is
    ''' rebuilt on every Get because nothing caches it.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Entries appear in the same order as the registrations in InitializeMetadata, so the
            ' two lists can be compared line by line.
            Return _
                OfficeBulletFormat2Type.Id & "," &
                OfficeCOMAddInType.Id & "," &
                OfficeCOMAddInsType.Id & "," &
                OfficeCommandBarType.Id & "," &
                OfficeCommandBarButtonType.Id & "," &
                OfficeCommandBarComboBoxType.Id & "," &
                OfficeCommandBarControlType.Id & "," &
                OfficeCommandBarControlsType.Id & "," &
                OfficeCommandBarPopupType.Id & "," &
                OfficeCommandBarsType.Id & "," &
                OfficeCustomXMLNodeType.Id & "," &
                OfficeCustomXMLNodesType.Id & "," &
                OfficeCustomXMLPartType.Id & "," &
                OfficeCustomXMLPartsType.Id & "," &
                OfficeCustomXMLPrefixMappingType.Id & "," &
                OfficeCustomXMLPrefixMappingsType.Id & "," &
                OfficeCustomXMLSchemaType.Id & "," &
                OfficeCustomXMLSchemaCollectionType.Id & "," &
                OfficeCustomXMLValidationErrorType.Id & "," &
                OfficeCustomXMLValidationErrorsType.Id & "," &
                OfficeDocumentInspectorType.Id & "," &
                OfficeDocumentInspectorsType.Id & "," &
                OfficeDocumentLibraryVersionType.Id & "," &
                OfficeDocumentLibraryVersionsType.Id & "," &
                OfficeDocumentPropertiesType.Id & "," &
                OfficeDocumentPropertyType.Id & "," &
                OfficeFileDialogType.Id & "," &
                OfficeFileDialogFilterType.Id & "," &
                OfficeFileDialogFiltersType.Id & "," &
                OfficeFileDialogSelectedItemsType.Id & "," &
                OfficeFileTypesType.Id & "," &
                OfficeFont2Type.Id & "," &
                OfficeGlowFormatType.Id & "," &
                OfficeGradientStopType.Id & "," &
                OfficeGradientStopsType.Id & "," &
                OfficeLanguageSettingsType.Id & "," &
                OfficeMetaPropertiesType.Id & "," &
                OfficeMetaPropertyType.Id & "," &
                OfficeNewFileType.Id & "," &
                OfficeODSOColumnType.Id & "," &
                OfficeODSOColumnsType.Id & "," &
                OfficeODSOFilterType.Id & "," &
                OfficeODSOFiltersType.Id & "," &
                OfficeOfficeThemeType.Id & "," &
                OfficeParagraphFormat2Type.Id & "," &
                OfficePermissionType.Id & "," &
                OfficePolicyItemType.Id & "," &
                OfficeReflectionFormatType.Id & "," &
                OfficeRuler2Type.Id & "," &
                OfficeRulerLevel2Type.Id & "," &
                OfficeRulerLevels2Type.Id & "," &
                OfficeScopeFolderType.Id & "," &
                OfficeScopeFoldersType.Id & "," &
                OfficeSearchFoldersType.Id & "," &
                OfficeSearchScopeType.Id & "," &
                OfficeSearchScopesType.Id & "," &
                OfficeServerPolicyType.Id & "," &
                OfficeSharedWorkspaceType.Id & "," &
                OfficeSharedWorkspaceFileType.Id & "," &
                OfficeSharedWorkspaceFilesType.Id & "," &
                OfficeSharedWorkspaceFolderType.Id & "," &
                OfficeSharedWorkspaceFoldersType.Id & "," &
                OfficeSharedWorkspaceLinkType.Id & "," &
                OfficeSharedWorkspaceLinksType.Id & "," &
                OfficeSharedWorkspaceMemberType.Id & "," &
                OfficeSharedWorkspaceMembersType.Id & "," &
                OfficeSharedWorkspaceTaskType.Id & "," &
                OfficeSharedWorkspaceTasksType.Id & "," &
                OfficeSignatureType.Id & "," &
                OfficeSignatureInfoType.Id & "," &
                OfficeSignatureSetType.Id & "," &
                OfficeSignatureSetupType.Id & "," &
                OfficeSmartDocumentType.Id & "," &
                OfficeSoftEdgeFormatType.Id & "," &
                OfficeSyncType.Id & "," &
                OfficeTabStop2Type.Id & "," &
                OfficeTabStops2Type.Id & "," &
                OfficeTextColumn2Type.Id & "," &
                OfficeTextRange2Type.Id & "," &
                OfficeThemeColorType.Id & "," &
                OfficeThemeColorSchemeType.Id & "," &
                OfficeThemeEffectSchemeType.Id & "," &
                OfficeThemeFontType.Id & "," &
                OfficeThemeFontsType.Id & "," &
                OfficeThemeFontSchemeType.Id & "," &
                OfficeUserPermissionType.Id & "," &
                OfficeWebPageFontType.Id & "," &
                OfficeWebPageFontsType.Id & "," &
                OfficeWorkflowTaskType.Id & "," &
                OfficeWorkflowTasksType.Id & "," &
                OfficeWorkflowTemplateType.Id & "," &
                OfficeWorkflowTemplatesType.Id
        End Get
    End Property

    ''' <summary>
    ''' A single id rather than a list: every nested action passes IntegerType.Id as the fourth
    ''' base-constructor argument, and this matches it.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the identifier can be read as CreatorResolver.Id without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.creator"
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the Shared Id, so the instance and shared identifiers cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' One key with no separator, unlike the comma-joined SubjectTypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "creator"
        End Get
    End Property

    ''' <summary>
    ''' Handles the Creator lookup for values typed OfficeBulletFormat2Type. The constructor fixes
    ''' the key, subject type and result type. CanHandle gates on the previous result's type id, and
    ''' Execute performs the read and records it on the accessor.
    ''' </summary>
    Public Class action_bulletformat2_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base-constructor arguments run key, attributes, subject type id, result type id.
            ' InitializeMetadata passes Nothing for attributes, so this action carries no
            ' ResolverActionAttributes.
            MyBase.New("bulletformat2", attributes, OfficeBulletFormat2Type.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The resolver, scope and context parameters are unused; the decision rests on
        ''' accessor.prev.result alone. That must be set: reading TypeId through a Nothing prev or
        ''' result throws NullReferenceException.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' String = in VB follows the file's Option Compare setting, which is Binary unless
            ' changed, so the match is case-sensitive. An id that differs only in letter case is
            ' rejected.
            If accessor.prev.result.TypeId = OfficeBulletFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute does not check the type id again. It relies on CanHandle having returned True
        ''' for the same accessor beforehand.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' Declaring obj As Object makes the next line a late-bound call, so Creator is looked
            ' up on the runtime object. The file therefore compiles only with Option Strict Off,
            ' and a wrapped object that lacks Creator raises MissingMemberException at run time.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Worked case: if Creator returns 3, accessor.result becomes whatever
            ' IntegerType.Result(3) builds. The caller receives that wrapped value, not the raw 3.
            accessor.result = IntegerType.Result(result)
            ' The flag is raised after the result is stored. If the Creator read or
            ' IntegerType.Result throws, this line is not reached and resolved keeps the value it
            ' had before.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Bound to OfficeCOMAddInType. It is kept apart from the comaddins action because the type
    ''' comparison is exact, so a collection value cannot reach this single-item handler.
    ''' </summary>
    Public Class action_comaddin_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("comaddin", attributes, OfficeCOMAddInType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only an exact match with OfficeCOMAddInType.Id returns True. A previous result of
            ' OfficeCOMAddInsType reaches Return False and is left to action_comaddins_creator.
            If accessor.prev.result.TypeId = OfficeCOMAddInType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The member is found at run time on whatever object the previous step wrapped. With
            ' Option Strict Off this compiles whatever the static type, and any failure appears
            ' only when the line executes.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_comaddins_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "comaddins" differs from the singular "comaddin" by one letter. Key and
            ' subject id must stay paired with the matching entry in SubjectTypeIds.
            MyBase.New("comaddins", attributes, OfficeCOMAddInsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' This If/Return True/Return False shape is equivalent to returning the comparison
            ' itself. No other field of the accessor affects the answer.
            If accessor.prev.result.TypeId = OfficeCOMAddInsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' The value is exposed two ways, through accessor.result with resolved set and through
            ' the return value, and both refer to the same object.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Reads Creator from an OfficeCommandBarType value. action_commandbars_creator, which serves
    ''' the plural type, is a separate action.
    ''' </summary>
    Public Class action_commandbar_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The fourth argument, IntegerType.Id, matches the resolver's ResultTypeIds. Changing
            ' one without the other would put the advertised and declared result types out of
            ' step.
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute reads from accessor.prev.result and writes to accessor.result, so the accessor
        ''' carries data from the preceding step into this one.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarbutton_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: a TypeId equal to OfficeCommandBarButtonType.Id gives True. One equal
            ' to OfficeCommandBarControlType.Id gives False, even if the wrapped object would also
            ' expose Creator.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' Obj is the wrapped object of the previous result and is read without a Nothing
            ' check. A Nothing Obj makes the late-bound call on the next line throw
            ' NullReferenceException.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarcombobox_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keys are the lowercase type name without separators, here "commandbarcombobox" for
            ' OfficeCommandBarComboBoxType.
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The body matches the sibling actions; only the constructor arguments and the id tested
        ''' in CanHandle differ from class to class.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The raw value is typed Object, so whatever Creator returns goes to
            ' IntegerType.Result without any conversion in this method.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarcontrol_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject id passed here must equal the one tested in CanHandle below. Otherwise
            ' the declared subject and the enforced subject would disagree.
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Compares against the same OfficeCommandBarControlType.Id that was passed to the base
            ' constructor.
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            ' Returning accessor.result rather than the local result hands the caller the
            ' IntegerType-wrapped value.
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarcontrols_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrols", attributes, OfficeCommandBarControlsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Plural type only. A single control carries OfficeCommandBarControlType.Id and is
            ' handled by the preceding action instead.
            If accessor.prev.result.TypeId = OfficeCommandBarControlsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' The late binder locates Creator by name at run time. A misspelling here would
            ' compile and surface only when the line executes.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeCommandBarPopupType values. It holds no fields of its own, so the one
    ''' instance registered in InitializeMetadata can serve repeated calls.
    ''' </summary>
    Public Class action_commandbarpopup_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The check never looks at the wrapped object: a value tagged with this type id is
            ' accepted whatever object it holds.
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Example: a Creator value of 7 leads to accessor.result = IntegerType.Result(7).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbars_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is OfficeCommandBarsType.Id and the result IntegerType.Id, the same pair
            ' the resolver lists through SubjectTypeIds and ResultTypeIds.
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' A previous result tagged with the singular OfficeCommandBarType.Id does not match
            ' here.
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' Once the read succeeds, resolved is set whatever value Creator produced, zero
            ' included.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Creator reader for OfficeCustomXMLNodeType values. The item type and its collection type
    ''' (OfficeCustomXMLNodesType) are served by separate actions.
    ''' </summary>
    Public Class action_customxmlnode_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Because the comparison is exact, OfficeCustomXMLNodesType values are rejected here.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' No arguments are supplied, so the late binder looks for a Creator member that can be
            ' called without parameters.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_customxmlnodes_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "customxmlnodes" and the subject OfficeCustomXMLNodesType.Id are fixed at
            ' construction and not changed afterwards.
            MyBase.New("customxmlnodes", attributes, OfficeCustomXMLNodesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: a previous result tagged OfficeCustomXMLNodesType.Id gives True and
            ' Execute runs; a result tagged OfficeCustomXMLNodeType.Id gives False.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' Setting resolved follows the assignment of accessor.result, so a resolved accessor
            ' holds the value produced by this call.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeCustomXMLPartType values. Like its siblings, it keeps no state between
    ''' calls.
    ''' </summary>
    Public Class action_customxmlpart_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Depends on prev.result.TypeId being populated by the step that produced the previous
            ' result.
            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The local result is not kept anywhere else; only its wrapped form survives on the
            ' accessor.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_customxmlparts_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeCustomXMLPartsType.Id, with the collection form of the key; the
            ' singular part type has its own registration.
            MyBase.New("customxmlparts", attributes, OfficeCustomXMLPartsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The resolver, scope and context arguments play no part here, so the same previous
            ' result gives the same answer in any scope.
            If accessor.prev.result.TypeId = OfficeCustomXMLPartsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' Reads the wrapped object of the previous step; Execute does not look at its type id.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_customxmlprefixmapping_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "customxmlprefixmapping" pairs with OfficeCustomXMLPrefixMappingType.Id. The
            ' plural variant below uses the next type in the list.
            MyBase.New("customxmlprefixmapping", attributes, OfficeCustomXMLPrefixMappingType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' True only for an exact id match; any other type falls through to Return False.
            If accessor.prev.result.TypeId = OfficeCustomXMLPrefixMappingType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' With Option Strict Off the late-bound Creator call compiles against Object; the
            ' actual member is chosen from the runtime type.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_customxmlprefixmappings_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Built with Nothing attributes, like the other registrations in InitializeMetadata.
            MyBase.New("customxmlprefixmappings", attributes, OfficeCustomXMLPrefixMappingsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: a previous result tagged OfficeCustomXMLPrefixMappingsType.Id gives
            ' True; one tagged OfficeCustomXMLPrefixMappingType.Id gives False.
            If accessor.prev.result.TypeId = OfficeCustomXMLPrefixMappingsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            ' The same object is stored on the accessor and returned, so later reads of
            ' accessor.result and the returned value agree.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeCustomXMLSchemaType values. Its collection counterpart is the
    ''' schemacollection action, not a plural-named one.
    ''' </summary>
    Public Class action_customxmlschema_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlschema", attributes, OfficeCustomXMLSchemaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The If block is a plain equality gate with no fallback; unmatched ids return False.
            If accessor.prev.result.TypeId = OfficeCustomXMLSchemaType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Example: if the read yields 0, accessor.result becomes IntegerType.Result(0) and
            ' resolved is still set on the next line.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_customxmlschemacollection_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The longest key in this group, "customxmlschemacollection", matches the type
            ' OfficeCustomXMLSchemaCollectionType.
            MyBase.New("customxmlschemacollection", attributes, OfficeCustomXMLSchemaCollectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only OfficeCustomXMLSchemaCollectionType.Id passes; OfficeCustomXMLSchemaType.Id
            ' goes to the action above.
            If accessor.prev.result.TypeId = OfficeCustomXMLSchemaCollectionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' A MissingMemberException from the late-bound read propagates out of Execute
            ' unhandled, leaving accessor.result and resolved untouched by this call.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_customxmlvalidationerror_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeCustomXMLValidationErrorType.Id; result IntegerType.Id as in the other
            ' actions.
            MyBase.New("customxmlvalidationerror", attributes, OfficeCustomXMLValidationErrorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Exact comparison separates this single-error type from the plural
            ' OfficeCustomXMLValidationErrorsType.
            If accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' Raising resolved tells the accessor the step is done; it is set here and not cleared
            ' by this method.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_customxmlvalidationerrors_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key and subject id must match the entry appended for this type in
            ' SubjectTypeIds.
            MyBase.New("customxmlvalidationerrors", attributes, OfficeCustomXMLValidationErrorsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' A previous result tagged OfficeCustomXMLValidationErrorsType.Id gives True; anything
            ' else gives False.
            If accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' Reads Obj from the previous result directly, with no cast, so the static type stays
            ' Object for the late-bound call.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeDocumentInspectorType values; the plural type is served by the next class.
    ''' </summary>
    Public Class action_documentinspector_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentinspector", attributes, OfficeDocumentInspectorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Matching looks only at the tag carried by the previous result, not at the object's
            ' runtime class.
            If accessor.prev.result.TypeId = OfficeDocumentInspectorType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The read is a live member access on the wrapped object, so its value is whatever the
            ' object reports at the moment Execute runs.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_documentinspectors_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "documentinspectors" pairs with OfficeDocumentInspectorsType.Id.
            MyBase.New("documentinspectors", attributes, OfficeDocumentInspectorsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeDocumentInspectorsType.Id gives True;
            ' OfficeDocumentInspectorType.Id gives False.
            If accessor.prev.result.TypeId = OfficeDocumentInspectorsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            ' The caller receives the wrapped object, not the raw Creator value.
            Return accessor.result
        End Function
    End Class

    Public Class action_documentlibraryversion_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeDocumentLibraryVersionType.Id; passing a different id here without
            ' changing CanHandle would advertise one subject and accept another.
            MyBase.New("documentlibraryversion", attributes, OfficeDocumentLibraryVersionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Exact id test; the plural OfficeDocumentLibraryVersionsType does not match.
            If accessor.prev.result.TypeId = OfficeDocumentLibraryVersionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' For a Creator value of 12, accessor.result becomes IntegerType.Result(12).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_documentlibraryversions_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registered in InitializeMetadata with Nothing attributes, next to its singular
            ' counterpart.
            MyBase.New("documentlibraryversions", attributes, OfficeDocumentLibraryVersionsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only results tagged OfficeDocumentLibraryVersionsType.Id are accepted.
            If accessor.prev.result.TypeId = OfficeDocumentLibraryVersionsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' The wrapped object is taken from the previous result as stored by the earlier step.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeDocumentPropertiesType values. It is registered before the singular
    ''' documentproperty action, the reverse of most pairs here.
    ''' </summary>
    Public Class action_documentproperties_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentproperties", attributes, OfficeDocumentPropertiesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' A value tagged OfficeDocumentPropertyType.Id does not pass this check; the next
            ' action accepts it.
            If accessor.prev.result.TypeId = OfficeDocumentPropertiesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The result is stored on the accessor before the flag is set.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_documentproperty_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "documentproperty" pairs with OfficeDocumentPropertyType.Id.
            MyBase.New("documentproperty", attributes, OfficeDocumentPropertyType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeDocumentPropertyType.Id gives True;
            ' OfficeDocumentPropertiesType.Id gives False.
            If accessor.prev.result.TypeId = OfficeDocumentPropertyType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' With obj typed Object, the compiler emits a late-bound access that is resolved at
            ' run time by member name.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeFileDialogType values. The filter, filters and selected-items types each
    ''' have their own action.
    ''' </summary>
    Public Class action_filedialog_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the dialog type itself matches, not its filter or selected-items types.
            If accessor.prev.result.TypeId = OfficeFileDialogType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' The step counts as resolved only once both the read and the wrapping have completed.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_filedialogfilter_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "filedialogfilter" and subject OfficeFileDialogFilterType.Id are fixed here.
            MyBase.New("filedialogfilter", attributes, OfficeFileDialogFilterType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' OfficeFileDialogFiltersType.Id, the collection, is rejected by this exact test.
            If accessor.prev.result.TypeId = OfficeFileDialogFilterType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Example: Creator returning 5 gives accessor.result = IntegerType.Result(5).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_filedialogfilters_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeFileDialogFiltersType.Id; the result type is IntegerType.Id, matching
            ' ResultTypeIds.
            MyBase.New("filedialogfilters", attributes, OfficeFileDialogFiltersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the plural filter collection type passes.
            If accessor.prev.result.TypeId = OfficeFileDialogFiltersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' If prev.result.Obj is Nothing, the late-bound call on the next line throws
            ' NullReferenceException.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeFileDialogSelectedItemsType values, kept separate from the dialog and
    ''' filter actions.
    ''' </summary>
    Public Class action_filedialogselecteditems_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialogselecteditems", attributes, OfficeFileDialogSelectedItemsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeFileDialogSelectedItemsType.Id gives True;
            ' OfficeFileDialogType.Id gives False.
            If accessor.prev.result.TypeId = OfficeFileDialogSelectedItemsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The local result is Object, so nothing here limits the value's range before
            ' IntegerType.Result receives it.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_filetypes_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "filetypes" pairs with OfficeFileTypesType.Id. No singular file-type action
            ' is registered in this resolver.
            MyBase.New("filetypes", attributes, OfficeFileTypesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only OfficeFileTypesType.Id passes.
            If accessor.prev.result.TypeId = OfficeFileTypesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' Resolved is set once, after the accessor already holds the new result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeFont2Type values. The 2 suffix is part of both the key and the type name,
    ''' and the two must match.
    ''' </summary>
    Public Class action_font2_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The comparison uses OfficeFont2Type.Id, the same id passed to the base constructor
            ' above.
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' For a Creator value of 1, accessor.result becomes IntegerType.Result(1).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_glowformat_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeGlowFormatType.Id, registered with Nothing attributes.
            MyBase.New("glowformat", attributes, OfficeGlowFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' No other type id reaches Return True here.
            If accessor.prev.result.TypeId = OfficeGlowFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' The object is read from prev.result, not from context or scope, so Execute depends
            ' on the previous step alone.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeGradientStopType values; the collection type has its own action next.
    ''' </summary>
    Public Class action_gradientstop_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("gradientstop", attributes, OfficeGradientStopType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeGradientStopType.Id gives True; OfficeGradientStopsType.Id gives
            ' False.
            If accessor.prev.result.TypeId = OfficeGradientStopType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The wrapped value becomes the accessor's current result.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_gradientstops_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "gradientstops" pairs with OfficeGradientStopsType.Id.
            MyBase.New("gradientstops", attributes, OfficeGradientStopsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the collection type passes this test.
            If accessor.prev.result.TypeId = OfficeGradientStopsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Example: a Creator value of 2 gives accessor.result = IntegerType.Result(2).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeLanguageSettingsType values.
    ''' </summary>
    Public Class action_languagesettings_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("languagesettings", attributes, OfficeLanguageSettingsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' An exact id match is required; resolver, scope and context are ignored.
            If accessor.prev.result.TypeId = OfficeLanguageSettingsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The late-bound call means the member is looked up on each Execute, not cached.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_metaproperties_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeMetaPropertiesType.Id. As with document properties, the plural action
            ' is registered before the singular one.
            MyBase.New("metaproperties", attributes, OfficeMetaPropertiesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' OfficeMetaPropertyType.Id does not match here.
            If accessor.prev.result.TypeId = OfficeMetaPropertiesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' Setting resolved after the store means a thrown exception leaves the flag unchanged.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_metaproperty_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "metaproperty" pairs with OfficeMetaPropertyType.Id.
            MyBase.New("metaproperty", attributes, OfficeMetaPropertyType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeMetaPropertyType.Id gives True; OfficeMetaPropertiesType.Id gives
            ' False.
            If accessor.prev.result.TypeId = OfficeMetaPropertyType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Creator is read with no arguments from the wrapped single-property object.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeNewFileType values.
    ''' </summary>
    Public Class action_newfile_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("newfile", attributes, OfficeNewFileType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only OfficeNewFileType.Id passes; the check does not look at the object inside.
            If accessor.prev.result.TypeId = OfficeNewFileType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' The returned value and accessor.result are the same object once this line has run.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_odsocolumn_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "odsocolumn" pairs with OfficeODSOColumnType.Id; the other odso actions
            ' cover the columns, filter and filters types.
            MyBase.New("odsocolumn", attributes, OfficeODSOColumnType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The singular column type only; OfficeODSOColumnsType.Id is rejected.
            If accessor.prev.result.TypeId = OfficeODSOColumnType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' For a Creator value of 4, accessor.result becomes IntegerType.Result(4).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_odsocolumns_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeODSOColumnsType.Id, result IntegerType.Id.
            MyBase.New("odsocolumns", attributes, OfficeODSOColumnsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeODSOColumnsType.Id gives True; OfficeODSOColumnType.Id gives
            ' False.
            If accessor.prev.result.TypeId = OfficeODSOColumnsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' The previous step must have stored an object in Obj for the late-bound read to
            ' succeed.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_odsofilter_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "odsofilter" pairs with OfficeODSOFilterType.Id.
            MyBase.New("odsofilter", attributes, OfficeODSOFilterType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the singular filter type passes.
            If accessor.prev.result.TypeId = OfficeODSOFilterType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The wrapping happens in this assignment; IntegerType.Result receives the raw Object
            ' value.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeODSOFiltersType values.
    ''' </summary>
    Public Class action_odsofilters_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odsofilters", attributes, OfficeODSOFiltersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' A previous result tagged OfficeODSOFilterType.Id falls through to Return False.
            If accessor.prev.result.TypeId = OfficeODSOFiltersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' resolved becomes True once the value has been produced.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_officetheme_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "officetheme" pairs with OfficeOfficeThemeType.Id; the doubled word is part
            ' of the type name as it stands.
            MyBase.New("officetheme", attributes, OfficeOfficeThemeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on OfficeOfficeThemeType.Id only.
            If accessor.prev.result.TypeId = OfficeOfficeThemeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' Obj comes straight from the previous result; no conversion or check precedes the
            ' late-bound read.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_paragraphformat2_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "paragraphformat2" pairs with OfficeParagraphFormat2Type.Id.
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeParagraphFormat2Type.Id gives True; OfficeBulletFormat2Type.Id
            ' gives False and goes to the first action instead.
            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Example: Creator returning 9 gives accessor.result = IntegerType.Result(9).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficePermissionType values; OfficeUserPermissionType has a separate action
    ''' further down.
    ''' </summary>
    Public Class action_permission_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the permission type passes, not the user-permission type.
            If accessor.prev.result.TypeId = OfficePermissionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' The flag is set after the wrapped value is stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_policyitem_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficePolicyItemType.Id, registered with Nothing attributes.
            MyBase.New("policyitem", attributes, OfficePolicyItemType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' No type other than OfficePolicyItemType.Id is accepted.
            If accessor.prev.result.TypeId = OfficePolicyItemType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Creator is resolved by name on the runtime object; a policy item object without it
            ' throws MissingMemberException.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_reflectionformat_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "reflectionformat" pairs with OfficeReflectionFormatType.Id.
            MyBase.New("reflectionformat", attributes, OfficeReflectionFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' An exact equality on the previous result's TypeId decides the outcome.
            If accessor.prev.result.TypeId = OfficeReflectionFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The accessor keeps the wrapped result after Execute returns.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeRuler2Type values. The ruler level and ruler levels types follow with their
    ''' own actions.
    ''' </summary>
    Public Class action_ruler2_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("ruler2", attributes, OfficeRuler2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeRuler2Type.Id gives True; OfficeRulerLevel2Type.Id gives False.
            If accessor.prev.result.TypeId = OfficeRuler2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' For a Creator value of 6, accessor.result becomes IntegerType.Result(6).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_rulerlevel2_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "rulerlevel2" pairs with OfficeRulerLevel2Type.Id.
            MyBase.New("rulerlevel2", attributes, OfficeRulerLevel2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the singular level type passes.
            If accessor.prev.result.TypeId = OfficeRulerLevel2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' The object behind the previous result is read as it stands; the ruler it may belong
            ' to is not consulted.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_rulerlevels2_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeRulerLevels2Type.Id, result IntegerType.Id.
            MyBase.New("rulerlevels2", attributes, OfficeRulerLevels2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' OfficeRulerLevel2Type.Id does not match this plural action.
            If accessor.prev.result.TypeId = OfficeRulerLevels2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' resolved is raised only after a successful read and wrap.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeScopeFolderType values, paired with the scopefolders action below.
    ''' </summary>
    Public Class action_scopefolder_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scopefolder", attributes, OfficeScopeFolderType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeScopeFolderType.Id gives True; OfficeScopeFoldersType.Id gives
            ' False.
            If accessor.prev.result.TypeId = OfficeScopeFolderType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The result assignment replaces whatever accessor.result held before.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_scopefolders_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "scopefolders" pairs with OfficeScopeFoldersType.Id.
            MyBase.New("scopefolders", attributes, OfficeScopeFoldersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the collection type passes here.
            If accessor.prev.result.TypeId = OfficeScopeFoldersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' Late binding applies to collection objects as well; Creator is looked up on the
            ' collection, not on its items.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_searchfolders_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeSearchFoldersType.Id. No singular search-folder action is registered
            ' here.
            MyBase.New("searchfolders", attributes, OfficeSearchFoldersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on OfficeSearchFoldersType.Id only.
            If accessor.prev.result.TypeId = OfficeSearchFoldersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Example: a Creator value of 8 gives accessor.result = IntegerType.Result(8).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeSearchScopeType values; the plural follows.
    ''' </summary>
    Public Class action_searchscope_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("searchscope", attributes, OfficeSearchScopeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' OfficeSearchScopesType.Id is rejected by this singular action.
            If accessor.prev.result.TypeId = OfficeSearchScopeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' A missing Creator member on the runtime object stops Execute here, before the
            ' accessor is changed.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_searchscopes_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "searchscopes" pairs with OfficeSearchScopesType.Id.
            MyBase.New("searchscopes", attributes, OfficeSearchScopesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeSearchScopesType.Id gives True; OfficeSearchScopeType.Id gives
            ' False.
            If accessor.prev.result.TypeId = OfficeSearchScopesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' Once set, the flag stays True; this method has no path that sets it to False.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeServerPolicyType values.
    ''' </summary>
    Public Class action_serverpolicy_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("serverpolicy", attributes, OfficeServerPolicyType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only OfficeServerPolicyType.Id passes; a policy item is handled by
            ' action_policyitem_creator.
            If accessor.prev.result.TypeId = OfficeServerPolicyType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The wrapped form is what the accessor exposes to later steps.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeSharedWorkspaceType values. A run of sharedworkspace actions follows,
    ''' covering files, folders, links, members and tasks in singular and plural forms.
    ''' </summary>
    Public Class action_sharedworkspace_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the workspace type itself passes; its file, folder, link, member and task types
            ' do not.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' For a Creator value of 10, accessor.result becomes IntegerType.Result(10).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacefile_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "sharedworkspacefile" pairs with OfficeSharedWorkspaceFileType.Id.
            MyBase.New("sharedworkspacefile", attributes, OfficeSharedWorkspaceFileType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeSharedWorkspaceFileType.Id gives True;
            ' OfficeSharedWorkspaceFilesType.Id gives False.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFileType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' The wrapped object of the previous step is read without regard to the workspace it
            ' may belong to.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacefiles_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeSharedWorkspaceFilesType.Id, result IntegerType.Id.
            MyBase.New("sharedworkspacefiles", attributes, OfficeSharedWorkspaceFilesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The collection type only.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFilesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' resolved is set after the value is in place.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacefolder_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "sharedworkspacefolder" pairs with OfficeSharedWorkspaceFolderType.Id.
            MyBase.New("sharedworkspacefolder", attributes, OfficeSharedWorkspaceFolderType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' OfficeSharedWorkspaceFoldersType.Id does not pass this singular test.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFolderType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound; the call site has no compile-time knowledge of the folder object's
            ' members.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacefolders_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registered with Nothing attributes; the plural folder type is its subject.
            MyBase.New("sharedworkspacefolders", attributes, OfficeSharedWorkspaceFoldersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeSharedWorkspaceFoldersType.Id gives True;
            ' OfficeSharedWorkspaceFolderType.Id gives False.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFoldersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Example: Creator returning 11 gives accessor.result = IntegerType.Result(11).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacelink_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "sharedworkspacelink" pairs with OfficeSharedWorkspaceLinkType.Id.
            MyBase.New("sharedworkspacelink", attributes, OfficeSharedWorkspaceLinkType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the singular link type passes.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinkType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            ' The caller receives the same object now held in accessor.result.
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacelinks_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeSharedWorkspaceLinksType.Id.
            MyBase.New("sharedworkspacelinks", attributes, OfficeSharedWorkspaceLinksType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' A single link tagged OfficeSharedWorkspaceLinkType.Id falls through to Return False.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinksType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The read happens on each Execute call, so repeated calls can see different values if
            ' the wrapped object changes.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacemember_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "sharedworkspacemember" pairs with OfficeSharedWorkspaceMemberType.Id.
            MyBase.New("sharedworkspacemember", attributes, OfficeSharedWorkspaceMemberType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeSharedWorkspaceMemberType.Id gives True;
            ' OfficeSharedWorkspaceMembersType.Id gives False.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceMemberType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' For a Creator value of 13, accessor.result becomes IntegerType.Result(13).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacemembers_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeSharedWorkspaceMembersType.Id, result IntegerType.Id.
            MyBase.New("sharedworkspacemembers", attributes, OfficeSharedWorkspaceMembersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the members collection type is accepted.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceMembersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The accessor now carries the integer-typed result for whatever step follows.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacetask_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "sharedworkspacetask" pairs with OfficeSharedWorkspaceTaskType.Id; workflow
            ' tasks are a separate type with their own actions.
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' OfficeWorkflowTaskType.Id does not match here, though the name is similar.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTaskType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' Reads Obj with no Nothing check; a Nothing Obj throws on the late-bound access
            ' below.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacetasks_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "sharedworkspacetasks" pairs with OfficeSharedWorkspaceTasksType.Id.
            MyBase.New("sharedworkspacetasks", attributes, OfficeSharedWorkspaceTasksType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeSharedWorkspaceTasksType.Id gives True;
            ' OfficeSharedWorkspaceTaskType.Id gives False.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTasksType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Example: a Creator value of 14 gives accessor.result = IntegerType.Result(14).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeSignatureType values. The signature info, set and setup types each have
    ''' their own action.
    ''' </summary>
    Public Class action_signature_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signature", attributes, OfficeSignatureType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the signature type itself passes, not its info, set or setup types.
            If accessor.prev.result.TypeId = OfficeSignatureType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The flag follows the stored result, so resolved and accessor.result are consistent
            ' once Execute returns normally.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_signatureinfo_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "signatureinfo" pairs with OfficeSignatureInfoType.Id.
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on OfficeSignatureInfoType.Id only.
            If accessor.prev.result.TypeId = OfficeSignatureInfoType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' Late binding finds Creator on the info object at run time; nothing here checks the
            ' object's class.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_signatureset_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeSignatureSetType.Id, registered with Nothing attributes.
            MyBase.New("signatureset", attributes, OfficeSignatureSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeSignatureSetType.Id gives True; OfficeSignatureType.Id gives
            ' False.
            If accessor.prev.result.TypeId = OfficeSignatureSetType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' For a Creator value of 15, accessor.result becomes IntegerType.Result(15).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_signaturesetup_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "signaturesetup" pairs with OfficeSignatureSetupType.Id.
            MyBase.New("signaturesetup", attributes, OfficeSignatureSetupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the setup type passes; OfficeSignatureSetType.Id is rejected.
            If accessor.prev.result.TypeId = OfficeSignatureSetupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            ' The return value is the wrapped result, the same object stored on the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeSmartDocumentType values.
    ''' </summary>
    Public Class action_smartdocument_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smartdocument", attributes, OfficeSmartDocumentType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The decision comes from the previous result's tag alone.
            If accessor.prev.result.TypeId = OfficeSmartDocumentType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' If Creator throws inside the wrapped object, the exception leaves Execute before
            ' accessor.result is assigned.
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_softedgeformat_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "softedgeformat" pairs with OfficeSoftEdgeFormatType.Id.
            MyBase.New("softedgeformat", attributes, OfficeSoftEdgeFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on OfficeSoftEdgeFormatType.Id; the glow and reflection formats have
            ' separate actions.
            If accessor.prev.result.TypeId = OfficeSoftEdgeFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Example: Creator returning 16 gives accessor.result = IntegerType.Result(16).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeSyncType values. The key "sync" is the shortest in this resolver.
    ''' </summary>
    Public Class action_sync_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sync", attributes, OfficeSyncType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only OfficeSyncType.Id passes.
            If accessor.prev.result.TypeId = OfficeSyncType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' resolved is set to True after the store, and not before.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_tabstop2_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "tabstop2" pairs with OfficeTabStop2Type.Id.
            MyBase.New("tabstop2", attributes, OfficeTabStop2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeTabStop2Type.Id gives True; OfficeTabStops2Type.Id gives False.
            If accessor.prev.result.TypeId = OfficeTabStop2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' The late-bound call reads Creator from the single tab stop wrapped by the previous
            ' step.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_tabstops2_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeTabStops2Type.Id, result IntegerType.Id.
            MyBase.New("tabstops2", attributes, OfficeTabStops2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the collection form of the tab stop type passes.
            If accessor.prev.result.TypeId = OfficeTabStops2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' For a Creator value of 17, accessor.result becomes IntegerType.Result(17).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeTextColumn2Type values.
    ''' </summary>
    Public Class action_textcolumn2_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textcolumn2", attributes, OfficeTextColumn2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on OfficeTextColumn2Type.Id only.
            If accessor.prev.result.TypeId = OfficeTextColumn2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The accessor's result is replaced with the wrapped Creator value.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_textrange2_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "textrange2" pairs with OfficeTextRange2Type.Id.
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeTextRange2Type.Id gives True; OfficeTextColumn2Type.Id gives
            ' False.
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' The wrapped text range is read as Object; its members are resolved only when the
            ' next line runs.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeThemeColorType values. The theme color scheme, effect scheme, font, fonts
    ''' and font scheme types have their own actions below.
    ''' </summary>
    Public Class action_themecolor_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("themecolor", attributes, OfficeThemeColorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the single theme color type passes; OfficeThemeColorSchemeType.Id does not.
            If accessor.prev.result.TypeId = OfficeThemeColorType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Example: a Creator value of 18 gives accessor.result = IntegerType.Result(18).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_themecolorscheme_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "themecolorscheme" pairs with OfficeThemeColorSchemeType.Id.
            MyBase.New("themecolorscheme", attributes, OfficeThemeColorSchemeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on the color-scheme type only.
            If accessor.prev.result.TypeId = OfficeThemeColorSchemeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' resolved is set once the scheme's Creator has been read and wrapped.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_themeeffectscheme_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeThemeEffectSchemeType.Id, registered with Nothing attributes.
            MyBase.New("themeeffectscheme", attributes, OfficeThemeEffectSchemeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeThemeEffectSchemeType.Id gives True; OfficeThemeFontSchemeType.Id
            ' gives False.
            If accessor.prev.result.TypeId = OfficeThemeEffectSchemeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' Reads the previous step's object; Execute does not verify that it is an effect
            ' scheme.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_themefont_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "themefont" pairs with OfficeThemeFontType.Id.
            MyBase.New("themefont", attributes, OfficeThemeFontType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The singular theme font only; OfficeThemeFontsType.Id is handled by the next action.
            If accessor.prev.result.TypeId = OfficeThemeFontType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' For a Creator value of 19, accessor.result becomes IntegerType.Result(19).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_themefonts_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "themefonts" pairs with OfficeThemeFontsType.Id.
            MyBase.New("themefonts", attributes, OfficeThemeFontsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeThemeFontsType.Id gives True; OfficeThemeFontType.Id gives False.
            If accessor.prev.result.TypeId = OfficeThemeFontsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' The wrapped value replaces the accessor's previous result.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_themefontscheme_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeThemeFontSchemeType.Id, result IntegerType.Id.
            MyBase.New("themefontscheme", attributes, OfficeThemeFontSchemeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the font-scheme type passes.
            If accessor.prev.result.TypeId = OfficeThemeFontSchemeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' Late-bound access; a font scheme object without a Creator member raises
            ' MissingMemberException here.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for OfficeUserPermissionType values, separate from the plain permission action above.
    ''' </summary>
    Public Class action_userpermission_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("userpermission", attributes, OfficeUserPermissionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeUserPermissionType.Id gives True; OfficePermissionType.Id gives
            ' False.
            If accessor.prev.result.TypeId = OfficeUserPermissionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Example: Creator returning 20 gives accessor.result = IntegerType.Result(20).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_webpagefont_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "webpagefont" pairs with OfficeWebPageFontType.Id.
            MyBase.New("webpagefont", attributes, OfficeWebPageFontType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the singular web page font type passes.
            If accessor.prev.result.TypeId = OfficeWebPageFontType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            ' The method returns the value it just stored, so callers need not read the accessor
            ' again.
            Return accessor.result
        End Function
    End Class

    Public Class action_webpagefonts_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeWebPageFontsType.Id, registered with Nothing attributes.
            MyBase.New("webpagefonts", attributes, OfficeWebPageFontsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' A single font tagged OfficeWebPageFontType.Id falls through to Return False.
            If accessor.prev.result.TypeId = OfficeWebPageFontsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' The collection object from the previous step is read as Object for the late-bound
            ' call.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_workflowtask_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "workflowtask" pairs with OfficeWorkflowTaskType.Id; the shared-workspace
            ' task types are distinct.
            MyBase.New("workflowtask", attributes, OfficeWorkflowTaskType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeWorkflowTaskType.Id gives True; OfficeSharedWorkspaceTaskType.Id
            ' gives False.
            If accessor.prev.result.TypeId = OfficeWorkflowTaskType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' For a Creator value of 21, accessor.result becomes IntegerType.Result(21).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_workflowtasks_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "workflowtasks" pairs with OfficeWorkflowTasksType.Id.
            MyBase.New("workflowtasks", attributes, OfficeWorkflowTasksType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the workflow task collection type passes.
            If accessor.prev.result.TypeId = OfficeWorkflowTasksType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            ' resolved becomes True after the workflow tasks' Creator value is stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_workflowtemplate_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeWorkflowTemplateType.Id, result IntegerType.Id.
            MyBase.New("workflowtemplate", attributes, OfficeWorkflowTemplateType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: OfficeWorkflowTemplateType.Id gives True;
            ' OfficeWorkflowTemplatesType.Id gives False.
            If accessor.prev.result.TypeId = OfficeWorkflowTemplateType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' The read takes the wrapped template object from the previous result, with no Nothing
            ' check.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Last of the nested actions, for OfficeWorkflowTemplatesType values. Its id is also the final
    ''' term of SubjectTypeIds, the one with no trailing comma.
    ''' </summary>
    Public Class action_workflowtemplates_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "workflowtemplates" pairs with OfficeWorkflowTemplatesType.Id. A new action
            ' added after this one also needs its id appended to SubjectTypeIds, with a comma
            ' inserted before it.
            MyBase.New("workflowtemplates", attributes, OfficeWorkflowTemplatesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the plural template type passes.
            If accessor.prev.result.TypeId = OfficeWorkflowTemplatesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Creator
            ' Example: a Creator value of 22 gives accessor.result = IntegerType.Result(22).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            ' Returns the wrapped value, ending the Creator lookup for this template collection.
            Return accessor.result
        End Function
    End Class

End Class
