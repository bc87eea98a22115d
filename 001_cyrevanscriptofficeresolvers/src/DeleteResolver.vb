' Registers a script "delete" operation for twenty-three kinds of wrapped objects, each handled by
' its own nested ElementResolverAction subclass. InitializeMetadata creates one action per kind,
' attaches any declared script parameters and adds it to the inherited _actions list, while
' SubjectTypeIds names the same type ids in the same order. When a script runs, an action's
' CanHandle checks the type id of the previous element's result, and Execute takes the object
' inside that result, calls its Delete member by late binding, stores a result on the accessor and
' marks it resolved.
Imports cyrevan.script.common

''' <summary>
''' The MEF export under the IElementResolver contract lets a composition container that scans this
''' assembly find the resolver, so no registration call for it is needed elsewhere.
''' </summary>
<Global.System.ComponentModel.Composition.ExportAttribute(GetType(IElementResolver))> _
Public Class DeleteResolver
    Inherits AbstractOfficeResolver

#Region "metadata"

    ''' <summary>
    ''' Fills the action table that the base class uses; the order of the Add calls sets the order
    ''' of _actions, which mirrors the order of ids in SubjectTypeIds. Each action's CanHandle tests
    ''' one type id that no other action here tests, so at most one of these actions accepts a given
    ''' previous result. Every constructor gets Nothing for its attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        'commandbar: delete([Temporary]):void
        Dim e_3 As action_commandbar_delete = New action_commandbar_delete(Nothing)
        Me._actions.Add(e_3)

        'commandbarbutton: delete([Temporary]):void
        Dim e_4 As action_commandbarbutton_delete = New action_commandbarbutton_delete(Nothing)
        'Temporary
        Dim p_8_0 As ElementResolverParameter = New ElementResolverParameter("Temporary", ObjectType.Id, False)
        ' Temporary is declared with ObjectType.Id rather than BooleanType.Id, so its metadata
        ' does not tie it to a Boolean; Execute forwards whatever ScriptUtils.ParseAccessorParam
        ' produces from it.
        e_4.Add(p_8_0)
        ' The action goes into _actions only after its parameter has been added, so the stored
        ' instance already carries its full parameter list.
        Me._actions.Add(e_4)

        'commandbarcombobox: delete([Temporary]):void
        Dim e_5 As action_commandbarcombobox_delete = New action_commandbarcombobox_delete(Nothing)
        'Temporary
        Dim p_9_0 As ElementResolverParameter = New ElementResolverParameter("Temporary", ObjectType.Id, False)
        ' Combo boxes, controls and popups repeat the button's single optional Temporary
        ' parameter, and their Execute methods share the same zero-or-one argument dispatch.
        e_5.Add(p_9_0)
        Me._actions.Add(e_5)

        'commandbarcontrol: delete([Temporary]):void
        Dim e_6 As action_commandbarcontrol_delete = New action_commandbarcontrol_delete(Nothing)
        'Temporary
        Dim p_10_0 As ElementResolverParameter = New ElementResolverParameter("Temporary", ObjectType.Id, False)
        e_6.Add(p_10_0)
        Me._actions.Add(e_6)

        'commandbarpopup: delete([Temporary]):void
        Dim e_7 As action_commandbarpopup_delete = New action_commandbarpopup_delete(Nothing)
        'Temporary
        Dim p_11_0 As ElementResolverParameter = New ElementResolverParameter("Temporary", ObjectType.Id, False)
        e_7.Add(p_11_0)
        Me._actions.Add(e_7)

        'customtaskpane: delete():void
        Dim e_10 As action_customtaskpane_delete = New action_customtaskpane_delete(Nothing)
        ' Declared with no parameters; the matching Execute ignores any script arguments and
        ' always calls Delete with none, then hands on an empty result.
        Me._actions.Add(e_10)

        'customxmlnode: delete():void
        Dim e_12 As action_customxmlnode_delete = New action_customxmlnode_delete(Nothing)
        ' The custom XML node, part, schema and validation error actions that follow are all
        ' parameterless and end with EmptyType.Result().
        Me._actions.Add(e_12)

        'customxmlpart: delete():void
        Dim e_14 As action_customxmlpart_delete = New action_customxmlpart_delete(Nothing)
        Me._actions.Add(e_14)

        'customxmlschema: delete():void
        Dim e_15 As action_customxmlschema_delete = New action_customxmlschema_delete(Nothing)
        Me._actions.Add(e_15)

        'customxmlvalidationerror: delete():void
        Dim e_17 As action_customxmlvalidationerror_delete = New action_customxmlvalidationerror_delete(Nothing)
        Me._actions.Add(e_17)

        'documentlibraryversion: delete():void
        Dim e_27 As action_documentlibraryversion_delete = New action_documentlibraryversion_delete(Nothing)
        ' Document library versions and document properties use the same parameterless pattern as
        ' the custom XML actions.
        Me._actions.Add(e_27)

        'documentproperty: delete():void
        Dim e_29 As action_documentproperty_delete = New action_documentproperty_delete(Nothing)
        Me._actions.Add(e_29)

        'filedialogfilters: delete([filter]):void
        Dim e_31 As action_filedialogfilters_delete = New action_filedialogfilters_delete(Nothing)
        'filter
        Dim p_32_0 As ElementResolverParameter = New ElementResolverParameter("filter", ObjectType.Id, False)
        ' filter is optional in practice: Execute accepts either no argument or one, and only the
        ' one-argument form passes it to Delete.
        e_31.Add(p_32_0)
        Me._actions.Add(e_31)

        'gradientstops: delete():void
        Dim e_49 As action_gradientstops_delete = New action_gradientstops_delete(Nothing)
        'parameter2
        Dim p_36_0 As ElementResolverParameter = New ElementResolverParameter("", ObjectType.Id, False)
        ' One parameter is registered here, and action_gradientstops_delete.Execute reads
        ' accessor.param1 and passes it to Delete without first checking how many arguments the
        ' script gave.
        e_49.Add(p_36_0)
        Me._actions.Add(e_49)

        'odsofilters: delete(Index:System.Integer,DeferUpdate:System.Boolean):void
        Dim e_51 As action_odsofilters_delete = New action_odsofilters_delete(Nothing)
        'Index
        Dim p_0_0 As ElementResolverParameter = New ElementResolverParameter("Index", IntegerType.Id, False)
        ' Index is typed with IntegerType.Id and becomes the first argument to Delete; DeferUpdate
        ' below uses BooleanType.Id and is passed only in the two-argument branch of Execute.
        e_51.Add(p_0_0)
        'DeferUpdate
        Dim p_3_0 As ElementResolverParameter = New ElementResolverParameter("DeferUpdate", BooleanType.Id, False)
        e_51.Add(p_3_0)
        ' The only action here whose declared parameters use typed ids other than ObjectType.Id.
        Me._actions.Add(e_51)

        'sharedworkspace: delete():void
        Dim e_85 As action_sharedworkspace_delete = New action_sharedworkspace_delete(Nothing)
        ' The shared workspace actions are parameterless, except the folder action, which accepts
        ' one optional argument.
        Me._actions.Add(e_85)

        'sharedworkspacefile: delete():void
        Dim e_86 As action_sharedworkspacefile_delete = New action_sharedworkspacefile_delete(Nothing)
        Me._actions.Add(e_86)

        'sharedworkspacefolder: delete([DeleteEventIfFolderContainsFiles]):void
        Dim e_87 As action_sharedworkspacefolder_delete = New action_sharedworkspacefolder_delete(Nothing)
        'DeleteEventIfFolderContainsFiles
        Dim p_60_0 As ElementResolverParameter = New ElementResolverParameter("DeleteEventIfFolderContainsFiles", ObjectType.Id, False)
        ' Declared with ObjectType.Id like the command bar parameters; Execute passes it on only
        ' when Has1Params is true.
        e_87.Add(p_60_0)
        Me._actions.Add(e_87)

        'sharedworkspacelink: delete():void
        Dim e_88 As action_sharedworkspacelink_delete = New action_sharedworkspacelink_delete(Nothing)
        Me._actions.Add(e_88)

        'sharedworkspacemember: delete():void
        Dim e_89 As action_sharedworkspacemember_delete = New action_sharedworkspacemember_delete(Nothing)
        Me._actions.Add(e_89)

        'sharedworkspacetask: delete():void
        Dim e_92 As action_sharedworkspacetask_delete = New action_sharedworkspacetask_delete(Nothing)
        Me._actions.Add(e_92)

        'signature: delete():void
        Dim e_94 As action_signature_delete = New action_signature_delete(Nothing)
        Me._actions.Add(e_94)

        'textrange2: delete():void
        Dim e_123 As action_textrange2_delete = New action_textrange2_delete(Nothing)
        ' This is the twenty-third and last action, matching the final id OfficeTextRange2Type.Id
        ' in SubjectTypeIds.
        Me._actions.Add(e_123)

    End Sub

    ''' <summary>
    ''' Display name of the resolver; the lookup key is the shared Id, "office.delete", which is a
    ''' separate string.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Delete"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of the twenty-three subject type ids, with no spaces, so splitting on
    ''' commas yields each id exactly. It lists the same kinds as the actions in InitializeMetadata,
    ''' in the same order, so a new action needs its type id added here as well.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarType.Id + "," + OfficeCommandBarButtonType.Id + "," + OfficeCommandBarComboBoxType.Id + "," + OfficeCommandBarControlType.Id + "," + OfficeCommandBarPopupType.Id + "," + OfficeCustomTaskPaneType.Id + "," + OfficeCustomXMLNodeType.Id + "," + OfficeCustomXMLPartType.Id + "," + OfficeCustomXMLSchemaType.Id + "," + OfficeCustomXMLValidationErrorType.Id + "," + OfficeDocumentLibraryVersionType.Id + "," + OfficeDocumentPropertyType.Id + "," + OfficeFileDialogFiltersType.Id + "," + OfficeGradientStopsType.Id + "," + OfficeODSOFiltersType.Id + "," + OfficeSharedWorkspaceType.Id + "," + OfficeSharedWorkspaceFileType.Id + "," + OfficeSharedWorkspaceFolderType.Id + "," + OfficeSharedWorkspaceLinkType.Id + "," + OfficeSharedWorkspaceMemberType.Id + "," + OfficeSharedWorkspaceTaskType.Id + "," + OfficeSignatureType.Id + "," + OfficeTextRange2Type.Id
        End Get
    End Property

    ''' <summary>
    ''' EmptyType.Id is also the result type each nested action passes to its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared and Shadows, so the id is readable as DeleteResolver.Id without an instance and hides
    ''' any Id of the base class; TypeId exposes the same string to code holding only an instance.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.delete"
        End Get
    End Property

    ''' <summary>
    ''' Instance route to the shared Id, so it returns "office.delete" for every instance.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Image lookup key for this resolver, kept apart from Name and Id.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "delete"
        End Get
    End Property

#End Region

#Region "action: commandbar.delete([Temporary] as Any):Any"

    'commandbar: delete([Temporary]):void
    Public Class action_commandbar_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' The base constructor receives the action name, the attributes, the subject type id this
        ''' action serves and EmptyType.Id as its declared result type.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the previous element resolved to exactly OfficeCommandBarType.Id;
        ''' a plain string comparison, so no related command bar type is accepted. It reads
        ''' accessor.prev.result directly, so a previous element with a result must exist. resolver,
        ''' scope and context are not used.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeCommandBarType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Deletes the object in the previous result and hands on an empty result. Script arguments
        ''' are never read here, so delete() and delete(x) both make the same zero-argument call.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Late-bound call: Delete is looked up on the runtime object, so a missing member or
            ' an unsuitable argument list shows up only as an exception at run time. Because it
            ' comes before result and resolved are set, a Delete that throws leaves the accessor
            ' as it was.
            obj.Delete()

            ' EmptyType.Result() matches the EmptyType.Id passed to the constructor as the result
            ' type.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: commandbarbutton.delete([Temporary] as Boolean):Any"

    'commandbarbutton: delete([Temporary]):void
    Public Class action_commandbarbutton_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Same constructor shape as the command bar action, with OfficeCommandBarButtonType.Id as
        ''' the subject type.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result whose type id is exactly OfficeCommandBarButtonType.Id; a
        ''' button result is therefore claimed here and not by the command bar control action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Chooses the Delete overload by argument count. Has0Params is tested first, then
        ''' Has1Params. When neither flag is true, nothing is deleted, accessor.resolved is not set
        ''' here and whatever accessor.result already holds is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            If accessor.Has0Params Then
                Dim obj As Object
                obj = accessor.prev.result.Obj
                ' Runs before the accessor is updated, so an exception from Delete leaves result
                ' and resolved untouched.
                obj.Delete()

                ' Hands on the previous result rather than an empty one, so whatever follows in
                ' the chain still sees the button's type id and the same wrapped object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object
                obj = accessor.prev.result.Obj
                Dim param1 As Object
                ' ScriptUtils.ParseAccessorParam turns the raw script argument into the value
                ' passed to Delete; nothing here forces it to Boolean. For a call like
                ' delete(True), with Has1Params true, Delete receives whatever that helper made of
                ' the argument.
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.Delete(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            ' Returns the same object just stored on the accessor, or the untouched earlier result
            ' when no branch ran.
            Return accessor.result

        End Function


    End Class

#End Region

#Region "action: commandbarcombobox.delete([Temporary] as Boolean ):Any"

    'commandbarcombobox: delete([Temporary]):void
    Public Class action_commandbarcombobox_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type is OfficeCommandBarComboBoxType.Id; the declared result type is still
        ''' EmptyType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeCommandBarComboBoxType.Id only; any other type of previous result,
        ''' including a general command bar control, goes to another action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same dispatch as the button action: the zero-argument flag is checked before the
        ''' one-argument flag, and either way the combo box result itself becomes accessor.result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            If accessor.Has0Params Then
                Dim obj As Object
                obj = accessor.prev.result.Obj
                ' Late-bound zero-argument Delete on the combo box object.
                obj.Delete()

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object
                obj = accessor.prev.result.Obj
                Dim param1 As Object
                ' The single script argument goes through ScriptUtils.ParseAccessorParam before it
                ' reaches Delete.
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.Delete(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            ' If neither parameter flag was true, this is the result the accessor held before the
            ' call.
            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: commandbarcontrol.delete([Temporary] as Boolean):Any"

    'commandbarcontrol: delete([Temporary]):void
    Public Class action_commandbarcontrol_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type is OfficeCommandBarControlType.Id, a different id from the button, combo
        ''' box and popup types.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Matches only the control type id itself. A button result carries
        ''' OfficeCommandBarButtonType.Id, so this returns False for it and
        ''' action_commandbarbutton_delete handles it.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeCommandBarControlType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Two branches keyed on Has0Params and Has1Params; each calls Delete, then stores the
        ''' previous result and sets resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            If accessor.Has0Params Then

                Dim obj As Object
                obj = accessor.prev.result.Obj
                ' Deletion comes first; the result and resolved flag are written only after Delete
                ' returns normally.
                obj.Delete()

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then

                Dim obj As Object
                obj = accessor.prev.result.Obj
                Dim param1 As Object
                ' The parsed value is passed to Delete as its only argument.
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.Delete(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            ' Unchanged accessor result when neither branch applied.
            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: commandbarpopup.delete([Temporary] as Boolean):Any"

    'commandbarpopup: delete([Temporary]):void
    Public Class action_commandbarpopup_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type is OfficeCommandBarPopupType.Id; otherwise built like the other command bar
        ''' actions.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' True only for a previous result typed exactly as OfficeCommandBarPopupType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeCommandBarPopupType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Zero arguments lead to Delete(); when Has1Params is true, Delete gets the parsed first
        ''' argument. In both branches the popup's own result is handed on rather than an empty
        ''' value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            If accessor.Has0Params Then
                Dim obj As Object
                obj = accessor.prev.result.Obj
                obj.Delete()

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then

                Dim obj As Object
                obj = accessor.prev.result.Obj
                Dim param1 As Object
                ' The script value is converted before Delete sees it; the conversion rules belong
                ' to ScriptUtils.ParseAccessorParam.
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.Delete(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            ' Returns the stored result, or the earlier one if no branch ran.
            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: customtaskpane.delete():Any"

    'customtaskpane: delete():void
    Public Class action_customtaskpane_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeCustomTaskPaneType.Id, result type EmptyType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customtaskpane", attributes, OfficeCustomTaskPaneType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result typed exactly as OfficeCustomTaskPaneType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeCustomTaskPaneType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Deletes the task pane object and hands on EmptyType.Result(); any script arguments are
        ''' ignored.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Late-bound; a failure here throws before the accessor is updated.
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: customxmlnode.delete():Any"

    'customxmlnode: delete():void
    Public Class action_customxmlnode_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeCustomXMLNodeType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Exact type id match on OfficeCustomXMLNodeType.Id; part, schema and validation error
        ''' results have their own actions.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeCustomXMLNodeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Zero-argument delete; the node result is replaced by EmptyType.Result(), so nothing
        ''' later in the chain receives the node.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: customxmlpart.delete():Any"

    'customxmlpart: delete():void
    Public Class action_customxmlpart_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeCustomXMLPartType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' True only when the previous result is typed exactly as OfficeCustomXMLPartType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeCustomXMLPartType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Calls Delete with no arguments on the part object, then stores an empty result and marks
        ''' the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: customxmlschema.delete():Any"

    'customxmlschema: delete():void
    Public Class action_customxmlschema_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeCustomXMLSchemaType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlschema", attributes, OfficeCustomXMLSchemaType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts a previous result only when its type id is OfficeCustomXMLSchemaType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeCustomXMLSchemaType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Parameterless delete of the schema object; script arguments are not read and the result
        ''' handed on is empty.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function


    End Class

#End Region

#Region "action: customxmlvalidationerror.delete():Any"

    'customxmlvalidationerror: delete():void
    Public Class action_customxmlvalidationerror_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeCustomXMLValidationErrorType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlvalidationerror", attributes, OfficeCustomXMLValidationErrorType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeCustomXMLValidationErrorType.Id only.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeCustomXMLValidationErrorType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Deletes the validation error object with no arguments and stores EmptyType.Result().
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: documentlibraryversion.delete():any"

    'documentlibraryversion: delete():void
    Public Class action_documentlibraryversion_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeDocumentLibraryVersionType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentlibraryversion", attributes, OfficeDocumentLibraryVersionType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' True only for a previous result whose type id is OfficeDocumentLibraryVersionType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeDocumentLibraryVersionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Zero-argument late-bound Delete, then an empty result marked resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: documentproperty.delete():any"

    'documentproperty: delete():void
    Public Class action_documentproperty_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeDocumentPropertyType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentproperty", attributes, OfficeDocumentPropertyType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result typed as OfficeDocumentPropertyType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeDocumentPropertyType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Deletes the property object without arguments; the empty result means later steps cannot
        ''' reach the deleted property through accessor.result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: filedialogfilters.delete([filter] as Any):Any"

    'filedialogfilters: delete([filter]):void
    Public Class action_filedialogfilters_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeFileDialogFiltersType.Id, matching the filters collection rather than
        ''' a single filter.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialogfilters", attributes, OfficeFileDialogFiltersType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeFileDialogFiltersType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeFileDialogFiltersType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' With no argument Delete() is called on the filters collection; when Has1Params is true,
        ''' the parsed filter argument is passed. In both cases the collection's result is handed on
        ''' unchanged, so further calls on the same collection can follow in the chain.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            If accessor.Has0Params Then
                Dim obj As Object
                obj = accessor.prev.result.Obj
                obj.Delete()

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object
                obj = accessor.prev.result.Obj
                Dim param1 As Object
                ' The filter argument is parsed by ScriptUtils.ParseAccessorParam before being
                ' passed on.
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.Delete(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            ' Previous accessor result if neither parameter flag matched.
            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: gradientstops.delete(parameter2 as Any):Any"

    'gradientstops: delete():void
    Public Class action_gradientstops_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeGradientStopsType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("gradientstops", attributes, OfficeGradientStopsType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result typed exactly as OfficeGradientStopsType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeGradientStopsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Takes a single path with no Has*Params check: accessor.param1 is parsed and passed to
        ''' Delete, and the result stored is EmptyType.Result() rather than the gradient stops
        ''' result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim param1 As Object
            param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound one-argument call; the argument value comes straight from the parse
            ' above.
            obj.Delete(param1)

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: odsofilters.delete(Index as System.Integer,DeferUpdate as System.Boolean):Void"

    'odsofilters: delete(Index:System.Integer,DeferUpdate:System.Boolean):void
    Public Class action_odsofilters_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeODSOFiltersType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odsofilters", attributes, OfficeODSOFiltersType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' True only for a previous result whose type id is OfficeODSOFiltersType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeODSOFiltersType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Accepts one or two arguments, checking Has1Params first. For delete(3) with Has1Params
        ''' true, Delete receives the parsed 3; the two-argument branch runs only when Has1Params is
        ''' false and Has2Params is true, and then passes Index and DeferUpdate in that order. With
        ''' neither flag true, nothing is deleted and the existing accessor result is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            If accessor.Has1Params Then
                Dim obj As Object
                obj = accessor.prev.result.Obj
                Dim param1 As Object
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.Delete(param1)

                ' Hands on the filters collection's result rather than an empty one, in both
                ' branches.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then

                Dim obj As Object
                obj = accessor.prev.result.Obj
                Dim param1 As Object
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object
                ' Both arguments are parsed separately, in the order Index then DeferUpdate
                ' declared in InitializeMetadata.
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                obj.Delete(param1, param2)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: sharedworkspace.delete():Any"

    'sharedworkspace: delete():void
    Public Class action_sharedworkspace_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeSharedWorkspaceType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result typed exactly as OfficeSharedWorkspaceType.Id; file,
        ''' folder, link, member and task results each have their own action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeSharedWorkspaceType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Parameterless delete of the workspace object, followed by an empty result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: sharedworkspacefile.delete():Any"

    'sharedworkspacefile: delete():void
    Public Class action_sharedworkspacefile_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeSharedWorkspaceFileType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefile", attributes, OfficeSharedWorkspaceFileType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeSharedWorkspaceFileType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeSharedWorkspaceFileType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Deletes the file object with no arguments and stores EmptyType.Result().
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: sharedworkspacefolder.delete([DeleteEventIfFolderContainsFiles] as Any):Any"

    'sharedworkspacefolder: delete([DeleteEventIfFolderContainsFiles]):void
    Public Class action_sharedworkspacefolder_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeSharedWorkspaceFolderType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefolder", attributes, OfficeSharedWorkspaceFolderType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' True only for a previous result typed as OfficeSharedWorkspaceFolderType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeSharedWorkspaceFolderType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Zero arguments call Delete(); when Has1Params is true, the parsed argument is forwarded.
        ''' Unlike the other shared workspace actions, both branches hand on the folder's result
        ''' instead of an empty one.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            If accessor.Has0Params Then
                Dim obj As Object
                obj = accessor.prev.result.Obj
                obj.Delete()

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object
                obj = accessor.prev.result.Obj
                Dim param1 As Object
                ' The optional argument declared as DeleteEventIfFolderContainsFiles arrives here
                ' as param1 and is parsed before use.
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.Delete(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            ' Unchanged accessor result when neither parameter flag was true.
            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: sharedworkspacelink.delete():Any"

    'sharedworkspacelink: delete():void
    Public Class action_sharedworkspacelink_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeSharedWorkspaceLinkType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacelink", attributes, OfficeSharedWorkspaceLinkType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result whose type id is OfficeSharedWorkspaceLinkType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeSharedWorkspaceLinkType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Calls Delete with no arguments on the link object and hands on an empty result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: sharedworkspacemember.delete():Any"

    'sharedworkspacemember: delete():void
    Public Class action_sharedworkspacemember_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeSharedWorkspaceMemberType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacemember", attributes, OfficeSharedWorkspaceMemberType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeSharedWorkspaceMemberType.Id only.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeSharedWorkspaceMemberType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Parameterless delete of the member object; arguments written in the script are ignored.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: sharedworkspacetask.delete():Any"

    'sharedworkspacetask: delete():void
    Public Class action_sharedworkspacetask_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeSharedWorkspaceTaskType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' True only for a previous result typed as OfficeSharedWorkspaceTaskType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeSharedWorkspaceTaskType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Deletes the task object without arguments and stores EmptyType.Result().
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: signature.delete():Any"

    'signature: delete():void
    Public Class action_signature_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeSignatureType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signature", attributes, OfficeSignatureType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result whose type id is exactly OfficeSignatureType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeSignatureType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Parameterless late-bound Delete on the signature object, then an empty result marked
        ''' resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

#Region "action: textrange2.delete()"

    'textrange2: delete():void
    Public Class action_textrange2_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject type OfficeTextRange2Type.Id, the last id in SubjectTypeIds.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on OfficeTextRange2Type.Id only.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            Dim prev_type_id As String = accessor.prev.result.TypeId
            If prev_type_id = OfficeTextRange2Type.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Deletes the text range with no arguments and hands on EmptyType.Result(), so the chain
        ''' ends with an empty value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' As in every action here, Delete runs before result and resolved are written, so an
            ' exception leaves the accessor unchanged.
            obj.Delete()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region

End Class
