' Gives script code an Add operation for eighteen kinds of Office collection values by grouping
' one nested action class per collection type under a single resolver. InitializeMetadata builds
' each action, attaches parameter descriptors to it and appends it to the inherited _actions list.
' SubjectTypeIds and ResultTypeIds advertise the type ids those actions accept and produce. At run
' time an action's CanHandle compares the type id of the value the previous accessor produced with
' its own collection type id. Its Execute then takes that value's wrapped object, parses the
' script arguments and makes a late-bound Add call with exactly that many arguments. In every
' branch the outcome is written to accessor.result before accessor.resolved is set to True.
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute registers the class under the IElementResolver contract. A composition
''' container that imports that contract can therefore find this resolver without any code referring
''' to AddResolver by name.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class AddResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Fills the inherited _actions list with one instance of each nested action, eighteen in all,
    ''' and gives each its parameter descriptors first. The descriptors only describe arguments.
    ''' None of the Execute methods below reads them, since each chooses its branch from the
    ''' accessor's argument count. Every action is built with Nothing for its attributes, and every
    ''' descriptor passes False as its third argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' Command bar controls get five descriptors, matching the widest branch in its Execute,
        ' which accepts any count from zero to five. For example, two script arguments on a
        ' command-bar-controls value select the Has2Params branch. That branch parses both
        ' arguments, calls Add(param1, param2) on the collection and wraps the returned control.
        Dim action_commandbarcontrols_add As action_commandbarcontrols_add = New action_commandbarcontrols_add(Nothing)
        ' Each descriptor carries a display name, the type id the argument is declared with, and a
        ' Boolean flag. The declared type id is metadata only: Execute parses every argument
        ' through ScriptUtils.ParseAccessorParam without consulting it. ObjectType.Id is the type
        ' id used most often here.
        Dim par_type As ElementResolverParameter = New ElementResolverParameter("Type", ObjectType.Id, False)
        action_commandbarcontrols_add.Add(par_type)
        Dim par_id As ElementResolverParameter = New ElementResolverParameter("Id", ObjectType.Id, False)
        action_commandbarcontrols_add.Add(par_id)
        Dim par_parameter As ElementResolverParameter = New ElementResolverParameter("Parameter", ObjectType.Id, False)
        action_commandbarcontrols_add.Add(par_parameter)
        Dim par_before As ElementResolverParameter = New ElementResolverParameter("Before", ObjectType.Id, False)
        action_commandbarcontrols_add.Add(par_before)
        Dim par_temporary As ElementResolverParameter = New ElementResolverParameter("Temporary", ObjectType.Id, False)
        action_commandbarcontrols_add.Add(par_temporary)
        ' The action is appended only after all its descriptors are attached, so it enters
        ' _actions fully described. The list order follows the order of these blocks, with command
        ' bar controls first and tab stops last, which is also the order of SubjectTypeIds.
        _actions.Add(action_commandbarcontrols_add)

        ' Command bars get four descriptors, and Execute accepts zero to four arguments. A call
        ' with no arguments still reaches obj.Add() and yields a wrapped command bar.
        Dim action_commandbars_add As action_commandbars_add = New action_commandbars_add(Nothing)
        Dim par_name As ElementResolverParameter = New ElementResolverParameter("Name", ObjectType.Id, False)
        action_commandbars_add.Add(par_name)
        Dim par_position As ElementResolverParameter = New ElementResolverParameter("Position", ObjectType.Id, False)
        action_commandbars_add.Add(par_position)
        Dim par_menubar As ElementResolverParameter = New ElementResolverParameter("MenuBar", ObjectType.Id, False)
        action_commandbars_add.Add(par_menubar)
        ' Temporary appears on both command-bar actions, so this second local carries a _1 suffix.
        ' All locals in InitializeMetadata share one procedure scope, and Visual Basic rejects two
        ' Dim declarations with the same name in it. The same reason explains par_name_1,
        ' par_position_1, par_description_2 and the other numbered locals.
        Dim par_temporary_1 As ElementResolverParameter = New ElementResolverParameter("Temporary", ObjectType.Id, False)
        action_commandbars_add.Add(par_temporary_1)
        _actions.Add(action_commandbars_add)

        ' Custom XML parts get two descriptors, and Execute accepts one or two arguments. An Add
        ' with no arguments on this collection matches no branch and resolves nothing.
        Dim action_customxmlparts_add As action_customxmlparts_add = New action_customxmlparts_add(Nothing)
        Dim par_markup As ElementResolverParameter = New ElementResolverParameter("", ObjectType.Id, False)
        action_customxmlparts_add.Add(par_markup)
        Dim par_schemacollection As ElementResolverParameter = New ElementResolverParameter("SchemaCollection", ObjectType.Id, False)
        action_customxmlparts_add.Add(par_schemacollection)
        _actions.Add(action_customxmlparts_add)

        ' Schema collections get four descriptors, and Execute handles only three or four
        ' arguments. A call with one or two arguments is left unresolved, and no Add is made.
        Dim action_customxmlschemacollection_add As action_customxmlschemacollection_add = New action_customxmlschemacollection_add(Nothing)
        Dim par_namespaceuri As ElementResolverParameter = New ElementResolverParameter("", ObjectType.Id, False)
        action_customxmlschemacollection_add.Add(par_namespaceuri)
        Dim par_location As ElementResolverParameter = New ElementResolverParameter("", ObjectType.Id, False)
        action_customxmlschemacollection_add.Add(par_location)
        Dim par_alias As ElementResolverParameter = New ElementResolverParameter("", ObjectType.Id, False)
        action_customxmlschemacollection_add.Add(par_alias)
        ' InstallForAllUsers is declared with BooleanType.Id. It is one of the few descriptors
        ' here typed more narrowly than ObjectType.Id, though Execute still forwards whatever the
        ' parser returns for it.
        Dim par_installforallusers As ElementResolverParameter = New ElementResolverParameter("InstallForAllUsers", BooleanType.Id, False)
        action_customxmlschemacollection_add.Add(par_installforallusers)
        _actions.Add(action_customxmlschemacollection_add)

        ' Validation errors take a node declared with OfficeCustomXMLNodeType.Id and a string
        ' error name. Execute needs three or four arguments and hands back the collection itself
        ' rather than a new element.
        Dim action_customxmlvalidationerrors_add As action_customxmlvalidationerrors_add = New action_customxmlvalidationerrors_add(Nothing)
        Dim par_node As ElementResolverParameter = New ElementResolverParameter("Node", OfficeCustomXMLNodeType.Id, False)
        action_customxmlvalidationerrors_add.Add(par_node)
        Dim par_errorname As ElementResolverParameter = New ElementResolverParameter("ErrorName", StringType.Id, False)
        action_customxmlvalidationerrors_add.Add(par_errorname)
        Dim par_actualtext As ElementResolverParameter = New ElementResolverParameter("", ObjectType.Id, False)
        action_customxmlvalidationerrors_add.Add(par_actualtext)
        Dim par_clearedonupdate As ElementResolverParameter = New ElementResolverParameter("ClearedOnUpdate", BooleanType.Id, False)
        action_customxmlvalidationerrors_add.Add(par_clearedonupdate)
        _actions.Add(action_customxmlvalidationerrors_add)

        ' Document properties get five descriptors, with Name typed as a string and LinkToContent
        ' as Boolean, and Execute accepts two to five arguments. Three arguments, for example, go
        ' through the Has3Params branch to Add(param1, param2, param3), and the result comes back
        ' wrapped by OfficeDocumentPropertyType.Result.
        Dim action_documentproperties_add As action_documentproperties_add = New action_documentproperties_add(Nothing)
        Dim par_name_1 As ElementResolverParameter = New ElementResolverParameter("Name", StringType.Id, False)
        action_documentproperties_add.Add(par_name_1)
        Dim par_linktocontent As ElementResolverParameter = New ElementResolverParameter("LinkToContent", BooleanType.Id, False)
        action_documentproperties_add.Add(par_linktocontent)
        Dim par_type_1 As ElementResolverParameter = New ElementResolverParameter("Type", ObjectType.Id, False)
        action_documentproperties_add.Add(par_type_1)
        Dim par_value As ElementResolverParameter = New ElementResolverParameter("Value", ObjectType.Id, False)
        action_documentproperties_add.Add(par_value)
        Dim par_linksource As ElementResolverParameter = New ElementResolverParameter("LinkSource", ObjectType.Id, False)
        action_documentproperties_add.Add(par_linksource)
        _actions.Add(action_documentproperties_add)

        ' File dialog filters get Description and Extensions as strings, plus a Position declared
        ' as ObjectType.Id. Execute matches only two or three arguments, so Description and
        ' Extensions both have to be supplied before any Add happens.
        Dim action_filedialogfilters_add As action_filedialogfilters_add = New action_filedialogfilters_add(Nothing)
        Dim par_description As ElementResolverParameter = New ElementResolverParameter("Description", StringType.Id, False)
        action_filedialogfilters_add.Add(par_description)
        Dim par_extensions As ElementResolverParameter = New ElementResolverParameter("Extensions", StringType.Id, False)
        action_filedialogfilters_add.Add(par_extensions)
        Dim par_position_1 As ElementResolverParameter = New ElementResolverParameter("Position", ObjectType.Id, False)
        action_filedialogfilters_add.Add(par_position_1)
        _actions.Add(action_filedialogfilters_add)

        ' One position, the file type Execute forwards for file types.
        Dim action_filetypes_add As action_filetypes_add = New action_filetypes_add(Nothing)
        Dim par_filetype As ElementResolverParameter = New ElementResolverParameter("FileType", ObjectType.Id, False)
        action_filetypes_add.Add(par_filetype)
        _actions.Add(action_filetypes_add)

        ' New-file Add is the only action whose result is Boolean: Execute wraps whatever Add
        ' returns with BooleanType.Result. It accepts one to four arguments against four
        ' descriptors, with FileName typed as a string.
        Dim action_newfile_add As action_newfile_add = New action_newfile_add(Nothing)
        Dim par_filename As ElementResolverParameter = New ElementResolverParameter("FileName", StringType.Id, False)
        action_newfile_add.Add(par_filename)
        Dim par_section As ElementResolverParameter = New ElementResolverParameter("Section", ObjectType.Id, False)
        action_newfile_add.Add(par_section)
        Dim par_displayname As ElementResolverParameter = New ElementResolverParameter("DisplayName", ObjectType.Id, False)
        action_newfile_add.Add(par_displayname)
        Dim par_action As ElementResolverParameter = New ElementResolverParameter("Action", ObjectType.Id, False)
        action_newfile_add.Add(par_action)
        _actions.Add(action_newfile_add)

        ' ODSO filters get five descriptors, and Execute accepts four or five arguments. Column,
        ' Comparison, Conjunction and the fourth argument must all be present before Add is
        ' called. Like the validation-errors action, this one returns the collection itself.
        Dim action_odsofilters_add As action_odsofilters_add = New action_odsofilters_add(Nothing)
        Dim par_column As ElementResolverParameter = New ElementResolverParameter("Column", StringType.Id, False)
        action_odsofilters_add.Add(par_column)
        ' Comparison and Conjunction are declared with their own Office type ids rather than
        ' ObjectType.Id. At run time Execute still passes on whatever ParseAccessorParam yields
        ' for them.
        Dim par_comparison As ElementResolverParameter = New ElementResolverParameter("Comparison", OfficeMsoFilterComparisonType.Id, False)
        action_odsofilters_add.Add(par_comparison)
        Dim par_conjunction As ElementResolverParameter = New ElementResolverParameter("Conjunction", OfficeMsoFilterConjunctionType.Id, False)
        action_odsofilters_add.Add(par_conjunction)
        Dim par_criteria As ElementResolverParameter = New ElementResolverParameter("", ObjectType.Id, False)
        action_odsofilters_add.Add(par_criteria)
        Dim par_deferupdate As ElementResolverParameter = New ElementResolverParameter("DeferUpdate", BooleanType.Id, False)
        action_odsofilters_add.Add(par_deferupdate)
        _actions.Add(action_odsofilters_add)

        ' Permission Add accepts one to three arguments. UserId comes first and is the only one
        ' declared as a string. The returned value is wrapped as a user permission.
        Dim action_permission_add As action_permission_add = New action_permission_add(Nothing)
        Dim par_userid As ElementResolverParameter = New ElementResolverParameter("UserId", StringType.Id, False)
        action_permission_add.Add(par_userid)
        Dim par_permission As ElementResolverParameter = New ElementResolverParameter("Permission", ObjectType.Id, False)
        action_permission_add.Add(par_permission)
        Dim par_expirationdate As ElementResolverParameter = New ElementResolverParameter("ExpirationDate", ObjectType.Id, False)
        action_permission_add.Add(par_expirationdate)
        _actions.Add(action_permission_add)

        ' Search folders get a single descriptor declared with OfficeScopeFolderType.Id. Unlike
        ' most actions here, its Execute does not branch on the argument count: it always calls
        ' Add with one parsed argument.
        Dim action_searchfolders_add As action_searchfolders_add = New action_searchfolders_add(Nothing)
        Dim par_scopefolder As ElementResolverParameter = New ElementResolverParameter("ScopeFolder", OfficeScopeFolderType.Id, False)
        action_searchfolders_add.Add(par_scopefolder)
        _actions.Add(action_searchfolders_add)

        ' Shared workspace files get four descriptors, and Execute accepts one to four arguments,
        ' with FileName first and typed as a string.
        Dim action_sharedworkspacefiles_add As action_sharedworkspacefiles_add = New action_sharedworkspacefiles_add(Nothing)
        Dim par_filename_1 As ElementResolverParameter = New ElementResolverParameter("FileName", StringType.Id, False)
        action_sharedworkspacefiles_add.Add(par_filename_1)
        Dim par_parentfolder As ElementResolverParameter = New ElementResolverParameter("ParentFolder", ObjectType.Id, False)
        action_sharedworkspacefiles_add.Add(par_parentfolder)
        Dim par_overwriteiffilealreadyexists As ElementResolverParameter = New ElementResolverParameter("OverwriteIfFileAlreadyExists", ObjectType.Id, False)
        action_sharedworkspacefiles_add.Add(par_overwriteiffilealreadyexists)
        Dim par_keepinsync As ElementResolverParameter = New ElementResolverParameter("KeepInSync", ObjectType.Id, False)
        action_sharedworkspacefiles_add.Add(par_keepinsync)
        _actions.Add(action_sharedworkspacefiles_add)

        ' Shared workspace folders take FolderName plus a ParentFolder declared as ObjectType.Id.
        ' These match Execute's one-argument and two-argument branches.
        Dim action_sharedworkspacefolders_add As action_sharedworkspacefolders_add = New action_sharedworkspacefolders_add(Nothing)
        Dim par_foldername As ElementResolverParameter = New ElementResolverParameter("FolderName", StringType.Id, False)
        action_sharedworkspacefolders_add.Add(par_foldername)
        Dim par_parentfolder_1 As ElementResolverParameter = New ElementResolverParameter("ParentFolder", ObjectType.Id, False)
        action_sharedworkspacefolders_add.Add(par_parentfolder_1)
        _actions.Add(action_sharedworkspacefolders_add)

        ' Shared workspace links take URL as a string, then Description and Notes. Execute accepts
        ' one to three arguments.
        Dim action_sharedworkspacelinks_add As action_sharedworkspacelinks_add = New action_sharedworkspacelinks_add(Nothing)
        Dim par_url As ElementResolverParameter = New ElementResolverParameter("URL", StringType.Id, False)
        action_sharedworkspacelinks_add.Add(par_url)
        Dim par_description_1 As ElementResolverParameter = New ElementResolverParameter("Description", ObjectType.Id, False)
        action_sharedworkspacelinks_add.Add(par_description_1)
        Dim par_notes As ElementResolverParameter = New ElementResolverParameter("Notes", ObjectType.Id, False)
        action_sharedworkspacelinks_add.Add(par_notes)
        _actions.Add(action_sharedworkspacelinks_add)

        ' Shared workspace members get four descriptors, and Execute requires at least three.
        ' Email, DomainName and DisplayName, all declared as strings, must be given, and Role may
        ' follow as the fourth.
        Dim action_sharedworkspacemembers_add As action_sharedworkspacemembers_add = New action_sharedworkspacemembers_add(Nothing)
        Dim par_email As ElementResolverParameter = New ElementResolverParameter("Email", StringType.Id, False)
        action_sharedworkspacemembers_add.Add(par_email)
        Dim par_domainname As ElementResolverParameter = New ElementResolverParameter("DomainName", StringType.Id, False)
        action_sharedworkspacemembers_add.Add(par_domainname)
        Dim par_displayname_1 As ElementResolverParameter = New ElementResolverParameter("DisplayName", StringType.Id, False)
        action_sharedworkspacemembers_add.Add(par_displayname_1)
        Dim par_role As ElementResolverParameter = New ElementResolverParameter("Role", ObjectType.Id, False)
        action_sharedworkspacemembers_add.Add(par_role)

        _actions.Add(action_sharedworkspacemembers_add)

        ' Shared workspace tasks carry the most descriptors, six. Their Execute has a branch for
        ' every count from one to six, so Title alone is enough to reach Add.
        Dim action_sharedworkspacetasks_add As action_sharedworkspacetasks_add = New action_sharedworkspacetasks_add(Nothing)
        Dim par_title As ElementResolverParameter = New ElementResolverParameter("Title", StringType.Id, False)
        action_sharedworkspacetasks_add.Add(par_title)
        Dim par_status As ElementResolverParameter = New ElementResolverParameter("Status", ObjectType.Id, False)
        action_sharedworkspacetasks_add.Add(par_status)
        Dim par_priority As ElementResolverParameter = New ElementResolverParameter("Priority", ObjectType.Id, False)
        action_sharedworkspacetasks_add.Add(par_priority)
        Dim par_assignee As ElementResolverParameter = New ElementResolverParameter("Assignee", ObjectType.Id, False)
        action_sharedworkspacetasks_add.Add(par_assignee)
        Dim par_description_2 As ElementResolverParameter = New ElementResolverParameter("Description", ObjectType.Id, False)
        action_sharedworkspacetasks_add.Add(par_description_2)
        Dim par_duedate As ElementResolverParameter = New ElementResolverParameter("DueDate", ObjectType.Id, False)
        action_sharedworkspacetasks_add.Add(par_duedate)
        _actions.Add(action_sharedworkspacetasks_add)

        ' Tab stops get Type, declared with the tab stop type id, and Position. Execute always
        ' parses and passes exactly two arguments.
        Dim action_tabstops2_add As action_tabstops2_add = New action_tabstops2_add(Nothing)
        Dim par_type_2 As ElementResolverParameter = New ElementResolverParameter("Type", OfficeMsoTabStopTypeType.Id, False)
        action_tabstops2_add.Add(par_type_2)
        ' Position is the only descriptor in this resolver declared with DoubleType.Id.
        Dim par_position_2 As ElementResolverParameter = New ElementResolverParameter("Position", DoubleType.Id, False)
        action_tabstops2_add.Add(par_position_2)
        _actions.Add(action_tabstops2_add)

    End Sub

    ''' <summary>
    ''' The script-facing name of the resolver. All eighteen actions are reached under this one
    ''' name, and the subject value decides which of them runs.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Add"
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated type ids of the collection values this resolver can act on, listed in the
    ''' same order as the actions are appended in InitializeMetadata. There are eighteen ids for
    ''' eighteen actions. Each id is the subject id that action passes to its base constructor and
    ''' the one its CanHandle compares against.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The ids are joined by single commas with no spaces, so each entry appears exactly as
            ' its type's Id property returns it.
            Return OfficeCommandBarControlsType.Id & "," & OfficeCommandBarsType.Id & "," & OfficeCustomXMLPartsType.Id & "," & OfficeCustomXMLSchemaCollectionType.Id & "," & OfficeCustomXMLValidationErrorsType.Id & "," & OfficeDocumentPropertiesType.Id & "," & OfficeFileDialogFiltersType.Id & "," & OfficeFileTypesType.Id & "," & OfficeNewFileType.Id & "," & OfficeODSOFiltersType.Id & "," & OfficePermissionType.Id & "," & OfficeSearchFoldersType.Id & "," & OfficeSharedWorkspaceFilesType.Id & "," & OfficeSharedWorkspaceFoldersType.Id & "," & OfficeSharedWorkspaceLinksType.Id & "," & OfficeSharedWorkspaceMembersType.Id & "," & OfficeSharedWorkspaceTasksType.Id & "," & OfficeTabStops2Type.Id
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated ids of the wrapped values the actions hand back. BooleanType is here for
    ''' the new-file action, EmptyType for the actions that hand back no new item.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Fifteen ids cover eighteen actions because four actions pass EmptyType.Id as their
            ' result id: file types, search folders, ODSO filters and validation errors. The
            ' distinct set here equals the result ids given to the action constructors.
            Return OfficeCommandBarControlType.Id & "," & OfficeCommandBarType.Id & "," & OfficeCustomXMLPartType.Id & "," & OfficeCustomXMLSchemaType.Id & "," & OfficeDocumentPropertyType.Id & "," & OfficeFileDialogFilterType.Id & "," & BooleanType.Id & "," & OfficeUserPermissionType.Id & "," & OfficeSharedWorkspaceFileType.Id & "," & OfficeSharedWorkspaceFolderType.Id & "," & OfficeSharedWorkspaceLinkType.Id & "," & OfficeSharedWorkspaceMemberType.Id & "," & OfficeSharedWorkspaceTaskType.Id & "," & OfficeTabStop2Type.Id & "," & EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id is available without an instance of the resolver. TypeId below returns
    ''' this same value, so the static and instance views always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.add"
        End Get
    End Property
    ''' <summary>
    ''' Forwards to the shared Id, so the string office.add is written in one place only.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Returns a single key, add, for the whole resolver. No per-action key is chosen here.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "add"
        End Get
    End Property

    ''' <summary>
    ''' Action for command bar controls. This action and the command bars action are the only two
    ''' whose Execute also has a zero-argument branch. This one reaches up to five arguments.
    ''' </summary>
    Public Class action_commandbarcontrols_add
        Inherits ElementResolverAction

        ''' <summary>
        ''' Passes the action name, the attributes (Nothing from InitializeMetadata), the subject
        ''' type id that CanHandle also tests, and the result type id that Execute wraps with.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrols", attributes, OfficeCommandBarControlsType.Id, OfficeCommandBarControlType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the call only when the value produced by the previous accessor carries exactly
        ''' the command bar controls type id, using plain string equality. It reads
        ''' accessor.prev.result without a Nothing check, so a previous accessor with a result must
        ''' be present. It does not look at the argument count.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Picks a branch from the accessor's argument count, reads the wrapped object from the
        ''' previous result and makes a late-bound Add call with exactly that many parsed arguments.
        ''' Because obj is typed Object, the call binds at run time, which compiles only with Option
        ''' Strict Off. An exception from parsing or from Add leaves Execute before result or
        ''' resolved change.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The zero-argument branch calls Add() with no parameters at all and still wraps
            ' whatever comes back as a command bar control.
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' The returned control is whatever the late-bound call yields. It is passed
                ' straight to the wrapper without any check.
                Dim ret = obj.Add()
                ' Wrapping with OfficeCommandBarControlType.Result stores the new control under
                ' the command bar control type id, so a following step sees it as that type.
                accessor.result = OfficeCommandBarControlType.Result(ret)
                ' Set only after result is assigned. A caller that sees resolved as True therefore
                ' also finds the new result in place.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' Each script argument goes through ScriptUtils.ParseAccessorParam, and the value
                ' it returns is what Add receives in that position. Arguments are parsed in order,
                ' param1 first.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = obj.Add(param1)
                accessor.result = OfficeCommandBarControlType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.Add(param1, param2)
                accessor.result = OfficeCommandBarControlType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.Add(param1, param2, param3)
                accessor.result = OfficeCommandBarControlType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret = obj.Add(param1, param2, param3, param4)
                accessor.result = OfficeCommandBarControlType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ret = obj.Add(param1, param2, param3, param4, param5)
                accessor.result = OfficeCommandBarControlType.Result(ret)
                accessor.resolved = True
            End If

            ' With more than five arguments no branch matches. In that case result keeps whatever
            ' the accessor already held, resolved is not set here, and that prior value is
            ' returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Command bar action, following the same pattern as the controls action but with zero to four
    ''' arguments and a command bar result.
    ''' </summary>
    Public Class action_commandbars_add
        Inherits ElementResolverAction

        ''' <summary>
        ''' The subject id OfficeCommandBarsType.Id given here is the same one CanHandle compares,
        ''' and the result id matches the wrapper used in every branch of Execute.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, OfficeCommandBarType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' As with controls, zero arguments are forwarded as a bare Add() call.
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim ret = obj.Add()
                accessor.result = OfficeCommandBarType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = obj.Add(param1)
                accessor.result = OfficeCommandBarType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.Add(param1, param2)
                accessor.result = OfficeCommandBarType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.Add(param1, param2, param3)
                accessor.result = OfficeCommandBarType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret = obj.Add(param1, param2, param3, param4)
                accessor.result = OfficeCommandBarType.Result(ret)
                accessor.resolved = True
            End If

            ' Five or more arguments fall through to here with the accessor untouched, even though
            ' CanHandle accepted the call.
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Custom XML parts action. Add needs at least one argument here and takes at most two.
    ''' </summary>
    Public Class action_customxmlparts_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlparts", attributes, OfficeCustomXMLPartsType.Id, OfficeCustomXMLPartType.Id)
        End Sub

        ''' <summary>
        ''' CanHandle ignores the argument count, so a call it accepts can still reach an Execute
        ''' branch set that does not cover that count.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLPartsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' There is no zero-argument branch. An Add with no arguments on a parts collection
            ' returns accessor.result unchanged and unresolved.
            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = obj.Add(param1)
                accessor.result = OfficeCustomXMLPartType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.Add(param1, param2)
                accessor.result = OfficeCustomXMLPartType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Schema collection action. It accepts three or four arguments and wraps the returned value
    ''' with OfficeCustomXMLSchemaType.
    ''' </summary>
    Public Class action_customxmlschemacollection_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlschemacollection", attributes, OfficeCustomXMLSchemaCollectionType.Id, OfficeCustomXMLSchemaType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLSchemaCollectionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Three is the minimum. With one or two arguments the accessor stays unresolved and
            ' its prior result is returned.
            If accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.Add(param1, param2, param3)
                accessor.result = OfficeCustomXMLSchemaType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret = obj.Add(param1, param2, param3, param4)
                accessor.result = OfficeCustomXMLSchemaType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Validation errors action. Its constructor names EmptyType.Id as the result id, while Execute
    ''' hands back the previous result, so the current value stays the same validation-errors
    ''' collection.
    ''' </summary>
    Public Class action_customxmlvalidationerrors_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlvalidationerrors", attributes, OfficeCustomXMLValidationErrorsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Only the three-argument and four-argument forms are forwarded. Any other count skips
            ' Add entirely.
            If accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Whatever Add returns is discarded. Only the call's effect on the collection is
                ' kept.
                obj.Add(param1, param2, param3)
                ' Reusing prev.result keeps the collection wrapper, type id included, as this
                ' accessor's value. A following accessor whose prev is this one would therefore
                ' again see the validation-errors type id.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                obj.Add(param1, param2, param3, param4)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Document properties action. It accepts two to five arguments and wraps the new property.
    ''' </summary>
    Public Class action_documentproperties_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentproperties", attributes, OfficeDocumentPropertiesType.Id, OfficeDocumentPropertyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeDocumentPropertiesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Two is the minimum. A single argument matches no branch, so no property is added.
            If accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.Add(param1, param2)
                accessor.result = OfficeDocumentPropertyType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.Add(param1, param2, param3)
                accessor.result = OfficeDocumentPropertyType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret = obj.Add(param1, param2, param3, param4)
                accessor.result = OfficeDocumentPropertyType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' The five-argument form is the widest this action forwards. A sixth argument
                ' means no branch matches.
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ret = obj.Add(param1, param2, param3, param4, param5)
                accessor.result = OfficeDocumentPropertyType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' File dialog filters action. It accepts two or three arguments and wraps the returned filter.
    ''' </summary>
    Public Class action_filedialogfilters_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialogfilters", attributes, OfficeFileDialogFiltersType.Id, OfficeFileDialogFilterType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileDialogFiltersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' With two arguments, for example a description and an extension string, Add(param1,
            ' param2) runs and the result is wrapped by OfficeFileDialogFilterType.Result.
            If accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.Add(param1, param2)
                accessor.result = OfficeFileDialogFilterType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.Add(param1, param2, param3)
                accessor.result = OfficeFileDialogFilterType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Add on a file types collection. It takes a single FileType argument.
    ''' </summary>
    Public Class action_filetypes_add
        Inherits ElementResolverAction

        ''' <summary>
        ''' The file types action declares EmptyType.Id as its result. Execute stores
        ''' EmptyType.Result() rather than anything derived from Add.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filetypes", attributes, OfficeFileTypesType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileTypesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Needs one argument. With any other count, nothing is called.
            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Add's return value, if any, is not captured.
                obj.Add(param1)
                ' EmptyType.Result() takes no argument, so after this call the accessor's value no
                ' longer refers to the file types collection.
                accessor.result = EmptyType.Result()
                accessor.resolved = True
            End If

            ' With any count other than one, this returns the accessor's existing result, and
            ' resolved is not set here.
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' New file action. It accepts one to four arguments and reports Add's outcome as a Boolean.
    ''' </summary>
    Public Class action_newfile_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type id is BooleanType.Id, the only Boolean result among these actions
            ' and the reason BooleanType appears in ResultTypeIds.
            MyBase.New("newfile", attributes, OfficeNewFileType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeNewFileType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Whatever Add returns is handed to BooleanType.Result. The code does not convert
                ' or check it first.
                Dim ret = obj.Add(param1)
                accessor.result = BooleanType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.Add(param1, param2)
                accessor.result = BooleanType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.Add(param1, param2, param3)
                accessor.result = BooleanType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret = obj.Add(param1, param2, param3, param4)
                accessor.result = BooleanType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' ODSO filters action. It accepts four or five arguments, and like the validation-errors
    ''' action it returns the collection itself as the accessor's value.
    ''' </summary>
    Public Class action_odsofilters_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odsofilters", attributes, OfficeODSOFiltersType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeODSOFiltersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' With fewer than four arguments, no Add call happens and the accessor is left
            ' unresolved.
            If accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The return value of Add is ignored here, as in the five-argument branch below.
                obj.Add(param1, param2, param3, param4)
                ' prev.result carries over, keeping the ODSO filters collection, with its own type
                ' id, as the current value instead of an EmptyType result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                obj.Add(param1, param2, param3, param4, param5)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Permission action. The returned value is wrapped as a user permission, not as the permission
    ''' object the call was made on.
    ''' </summary>
    Public Class action_permission_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, OfficeUserPermissionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficePermissionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' One argument is enough, taken in the position that the UserId descriptor describes.
            ' Up to three arguments are forwarded.
            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = obj.Add(param1)
                accessor.result = OfficeUserPermissionType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.Add(param1, param2)
                accessor.result = OfficeUserPermissionType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.Add(param1, param2, param3)
                accessor.result = OfficeUserPermissionType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Search folders action. It is one of the two actions here whose Execute does not test the
    ''' argument count.
    ''' </summary>
    Public Class action_searchfolders_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("searchfolders", attributes, OfficeSearchFoldersType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSearchFoldersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' There is no count check: Add is always called with param1, whatever the accessor
            ' reports as its first argument. The accessor always ends resolved unless parsing or
            ' Add throws.
            Dim obj As Object = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            obj.Add(param1)
            ' EmptyType.Result() replaces the previous value, so afterwards the accessor's value
            ' is not the search folders collection.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Shared workspace files action. It accepts one to four arguments and wraps the new file.
    ''' </summary>
    Public Class action_sharedworkspacefiles_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefiles", attributes, OfficeSharedWorkspaceFilesType.Id, OfficeSharedWorkspaceFileType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFilesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' A single FileName argument is enough to reach Add. Further arguments are forwarded
            ' in order up to the fourth.
            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = obj.Add(param1)
                accessor.result = OfficeSharedWorkspaceFileType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.Add(param1, param2)
                accessor.result = OfficeSharedWorkspaceFileType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.Add(param1, param2, param3)
                accessor.result = OfficeSharedWorkspaceFileType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret = obj.Add(param1, param2, param3, param4)
                accessor.result = OfficeSharedWorkspaceFileType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Shared workspace folders action. It accepts one or two arguments and wraps the new folder.
    ''' </summary>
    Public Class action_sharedworkspacefolders_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefolders", attributes, OfficeSharedWorkspaceFoldersType.Id, OfficeSharedWorkspaceFolderType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFoldersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = obj.Add(param1)
                accessor.result = OfficeSharedWorkspaceFolderType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.Add(param1, param2)
                accessor.result = OfficeSharedWorkspaceFolderType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Shared workspace links action. It accepts one to three arguments and wraps the new link.
    ''' </summary>
    Public Class action_sharedworkspacelinks_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacelinks", attributes, OfficeSharedWorkspaceLinksType.Id, OfficeSharedWorkspaceLinkType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinksType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = obj.Add(param1)
                accessor.result = OfficeSharedWorkspaceLinkType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.Add(param1, param2)
                accessor.result = OfficeSharedWorkspaceLinkType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.Add(param1, param2, param3)
                accessor.result = OfficeSharedWorkspaceLinkType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Shared workspace members action. It accepts three or four arguments and wraps the new
    ''' member.
    ''' </summary>
    Public Class action_sharedworkspacemembers_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacemembers", attributes, OfficeSharedWorkspaceMembersType.Id, OfficeSharedWorkspaceMemberType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceMembersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Three is the minimum, so one or two arguments leave the accessor unresolved.
            If accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.Add(param1, param2, param3)
                accessor.result = OfficeSharedWorkspaceMemberType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret = obj.Add(param1, param2, param3, param4)
                accessor.result = OfficeSharedWorkspaceMemberType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Shared workspace tasks action, the widest here with up to six arguments.
    ''' </summary>
    Public Class action_sharedworkspacetasks_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetasks", attributes, OfficeSharedWorkspaceTasksType.Id, OfficeSharedWorkspaceTaskType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTasksType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = obj.Add(param1)
                accessor.result = OfficeSharedWorkspaceTaskType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.Add(param1, param2)
                accessor.result = OfficeSharedWorkspaceTaskType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.Add(param1, param2, param3)
                accessor.result = OfficeSharedWorkspaceTaskType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret = obj.Add(param1, param2, param3, param4)
                accessor.result = OfficeSharedWorkspaceTaskType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ret = obj.Add(param1, param2, param3, param4, param5)
                accessor.result = OfficeSharedWorkspaceTaskType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                ' The six-argument branch forwards the largest count of any action in this
                ' resolver. For example, a Title plus five more values becomes Add(param1, param2,
                ' param3, param4, param5, param6), and the returned task is wrapped.
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim ret = obj.Add(param1, param2, param3, param4, param5, param6)
                accessor.result = OfficeSharedWorkspaceTaskType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Tab stops action. It is one of the two actions whose Execute does not test the argument
    ''' count.
    ''' </summary>
    Public Class action_tabstops2_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tabstops2", attributes, OfficeTabStops2Type.Id, OfficeTabStop2Type.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeTabStops2Type.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' There is no branch on count: exactly two arguments are always parsed and passed, in
            ' the order of the Type and Position descriptors.
            Dim obj As Object = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim ret = obj.Add(param1, param2)
            ' The result is wrapped as a single tab stop, matching the result id given to the
            ' constructor.
            accessor.result = OfficeTabStop2Type.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
