' Defines a "Count" element resolver that turns an Office collection-like value into an integer
' holding its item count. The outer resolver is exported through MEF composition, and in
' InitializeMetadata it fills the inherited _actions list with one nested action per supported
' subject type. Each nested action follows the same two-step protocol. CanHandle accepts an
' accessor only when the previous step's result carries that action's subject type id, and Execute
' then reads Count from that result's object, wraps it with IntegerType.Result and marks the
' accessor resolved. The action list and the comma-joined SubjectTypeIds string cover the same 37
' type ids in the same order, so adding a type means editing both and adding a nested class.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute publishes this class under the IElementResolver contract, so a MEF
''' composition container that scans this assembly can find and create it; without the attribute,
''' such discovery would not see the resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class CountResolver : Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Appends one action instance per subject type to the inherited _actions collection. Each
    ''' action tests against its own type class's Id, and the resolver, scope and context arguments
    ''' play no part in that test.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Each entry here lines up by position with one id in SubjectTypeIds and with one nested
        ' class below, starting with the add-ins type.
        _actions.Add(New action_comaddins_count(ResolverActionAttributes.None))
        _actions.Add(New action_commandbarcontrols_count(ResolverActionAttributes.None))
        _actions.Add(New action_commandbars_count(ResolverActionAttributes.None))
        _actions.Add(New action_customxmlnodes_count(ResolverActionAttributes.None))
        _actions.Add(New action_customxmlparts_count(ResolverActionAttributes.None))
        _actions.Add(New action_customxmlprefixmappings_count(ResolverActionAttributes.None))
        _actions.Add(New action_customxmlschemacollection_count(ResolverActionAttributes.None))
        _actions.Add(New action_customxmlvalidationerrors_count(ResolverActionAttributes.None))
        _actions.Add(New action_documentinspectors_count(ResolverActionAttributes.None))
        _actions.Add(New action_documentlibraryversions_count(ResolverActionAttributes.None))
        _actions.Add(New action_documentproperties_count(ResolverActionAttributes.None))
        _actions.Add(New action_filedialogfilters_count(ResolverActionAttributes.None))
        _actions.Add(New action_filedialogselecteditems_count(ResolverActionAttributes.None))
        _actions.Add(New action_filetypes_count(ResolverActionAttributes.None))
        _actions.Add(New action_gradientstops_count(ResolverActionAttributes.None))
        _actions.Add(New action_metaproperties_count(ResolverActionAttributes.None))
        _actions.Add(New action_odsocolumns_count(ResolverActionAttributes.None))
        _actions.Add(New action_odsofilters_count(ResolverActionAttributes.None))
        ' Singular-looking names such as permission and serverpolicy are treated exactly like the
        ' plural ones: the action reads Count from whatever object the previous step produced.
        _actions.Add(New action_permission_count(ResolverActionAttributes.None))
        _actions.Add(New action_rulerlevels2_count(ResolverActionAttributes.None))
        _actions.Add(New action_scopefolders_count(ResolverActionAttributes.None))
        _actions.Add(New action_searchfolders_count(ResolverActionAttributes.None))
        _actions.Add(New action_searchscopes_count(ResolverActionAttributes.None))
        _actions.Add(New action_serverpolicy_count(ResolverActionAttributes.None))
        _actions.Add(New action_sharedworkspacefiles_count(ResolverActionAttributes.None))
        _actions.Add(New action_sharedworkspacefolders_count(ResolverActionAttributes.None))
        _actions.Add(New action_sharedworkspacelinks_count(ResolverActionAttributes.None))
        _actions.Add(New action_sharedworkspacemembers_count(ResolverActionAttributes.None))
        _actions.Add(New action_sharedworkspacetasks_count(ResolverActionAttributes.None))
        _actions.Add(New action_signatureset_count(ResolverActionAttributes.None))
        _actions.Add(New action_tabstops2_count(ResolverActionAttributes.None))
        _actions.Add(New action_textrange2_count(ResolverActionAttributes.None))
        _actions.Add(New action_themecolorscheme_count(ResolverActionAttributes.None))
        _actions.Add(New action_themefonts_count(ResolverActionAttributes.None))
        _actions.Add(New action_webpagefonts_count(ResolverActionAttributes.None))
        _actions.Add(New action_workflowtasks_count(ResolverActionAttributes.None))
        ' This is the last of 37 entries; keep it in line with the last id in SubjectTypeIds and
        ' with the final nested class when extending the list.
        _actions.Add(New action_workflowtemplates_count(ResolverActionAttributes.None))
    End Sub

    ''' <summary>
    ''' Display name of the resolver, kept separate from the "office.count" value that Id and TypeId
    ''' return.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Count"
        End Get
    End Property
    ''' <summary>
    ''' Each read rebuilds one comma-separated string of 37 subject type ids with no spaces between
    ''' them; for two ids A and B the pattern gives "A,B". A consumer splitting on commas gets
    ''' exactly the types the nested actions compare against.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCOMAddInsType.Id +
               "," + OfficeCommandBarControlsType.Id +
               "," + OfficeCommandBarsType.Id +
               "," + OfficeCustomXMLNodesType.Id +
               "," + OfficeCustomXMLPartsType.Id +
               "," + OfficeCustomXMLPrefixMappingsType.Id +
               "," + OfficeCustomXMLSchemaCollectionType.Id +
               "," + OfficeCustomXMLValidationErrorsType.Id +
               "," + OfficeDocumentInspectorsType.Id +
               "," + OfficeDocumentLibraryVersionsType.Id +
               "," + OfficeDocumentPropertiesType.Id +
               "," + OfficeFileDialogFiltersType.Id +
               "," + OfficeFileDialogSelectedItemsType.Id +
               "," + OfficeFileTypesType.Id +
               "," + OfficeGradientStopsType.Id +
               "," + OfficeMetaPropertiesType.Id +
               "," + OfficeODSOColumnsType.Id +
               "," + OfficeODSOFiltersType.Id +
               "," + OfficePermissionType.Id +
               "," + OfficeRulerLevels2Type.Id +
               "," + OfficeScopeFoldersType.Id +
               "," + OfficeSearchFoldersType.Id +
               "," + OfficeSearchScopesType.Id +
               "," + OfficeServerPolicyType.Id +
               "," + OfficeSharedWorkspaceFilesType.Id +
               "," + OfficeSharedWorkspaceFoldersType.Id +
               "," + OfficeSharedWorkspaceLinksType.Id +
               "," + OfficeSharedWorkspaceMembersType.Id +
               "," + OfficeSharedWorkspaceTasksType.Id +
               "," + OfficeSignatureSetType.Id +
               "," + OfficeTabStops2Type.Id +
               "," + OfficeTextRange2Type.Id +
               "," + OfficeThemeColorSchemeType.Id +
               "," + OfficeThemeFontsType.Id +
               "," + OfficeWebPageFontsType.Id +
               "," + OfficeWorkflowTasksType.Id +
               "," + OfficeWorkflowTemplatesType.Id

        End Get
    End Property
    ''' <summary>
    ''' Every nested action declares IntegerType.Id as its output, so the resolver advertises that
    ''' single result type id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' Declared Shared so the id can be read without an instance; TypeId below returns this same
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.count"
        End Get
    End Property
    ''' <summary>
    ''' Exposes the shared Id through the overridable instance member, so the instance and the class
    ''' report the same "office.count".
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return CountResolver.Id
        End Get
    End Property
    ''' <summary>
    ''' One image key, "count", serves all 37 subject types.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "count"
        End Get
    End Property


    ''' <summary>
    ''' Counts an OfficeCOMAddInsType value. The same shape repeats for every nested action below,
    ''' which differ only in the key string and in the subject type id.
    ''' </summary>
    Public Class action_comaddins_count : Inherits ElementResolverAction

        ''' <summary>
        ''' Receives its attributes from InitializeMetadata, which passes
        ''' ResolverActionAttributes.None for this action.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            ' Hands the base class the key "comaddins", the attributes, the accepted subject type
            ' id and IntegerType.Id as the produced type.
            MyBase.New("comaddins", attributes, OfficeCOMAddInsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Precondition: accessor.prev and its result must be set, because their members are read
        ''' without a Nothing check. The test is plain string equality of type ids, so any other
        ''' TypeId returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCOMAddInsType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Relies on CanHandle having returned True, since the type test is not repeated here. It
        ''' reads the previous step's object, takes its Count, stores the wrapped integer in
        ''' accessor.result and flags the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Dim without As infers obj's type from Obj. If Obj is typed Object, the Count access
            ' below is bound at run time, which needs Option Strict Off and throws if the object
            ' has no Count member.
            Dim obj = accessor.prev.result.Obj

            ' For example, an add-in collection holding 3 items gives value = 3, and an empty one
            ' gives 0, which is still a valid count. If obj is Nothing, this read throws instead.
            Dim value = obj.Count
            ' Wraps the raw count as the IntegerType result that the constructor declared as this
            ' action's output.
            accessor.result = IntegerType.Result(value)
            ' The result is assigned first, so by the time resolved is True the accessor already
            ' holds the count.
            accessor.resolved = True
            ' Returns the same object just stored in accessor.result, so a caller can use either
            ' the return value or the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same protocol as the add-ins action, keyed "commandbarcontrols" and bound to
    ''' OfficeCommandBarControlsType.Id.
    ''' </summary>
    Public Class action_commandbarcontrols_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrols", attributes, OfficeCommandBarControlsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an exact match of the previous result's TypeId passes; a value carrying
            ' OfficeCommandBarsType.Id is tested by the next action instead.
            If (accessor.prev.result.TypeId = OfficeCommandBarControlsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, a control collection with 12 items yields value = 12 and an integer
            ' result of 12.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeCommandBarsType value under the key "commandbars".
    ''' </summary>
    Public Class action_commandbars_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The previous result is only read, never replaced: accessor.prev keeps its own result
            ' while this accessor receives the count.
            Dim obj = accessor.prev.result.Obj

            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeCustomXMLNodesType value under the key "customxmlnodes".
    ''' </summary>
    Public Class action_customxmlnodes_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject id passed here and the one CanHandle compares against are the same id;
            ' if they drifted apart, the declared subject and the accepted input would disagree.
            MyBase.New("customxmlnodes", attributes, OfficeCustomXMLNodesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCustomXMLNodesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, a node list of 4 gives 4. Count is read once, so the integer reflects
            ' the collection at the moment of this call.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeCustomXMLPartsType value under the key "customxmlparts".
    ''' </summary>
    Public Class action_customxmlparts_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customxmlparts", attributes, OfficeCustomXMLPartsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Execute does not repeat this type check, so it depends on being called only after
            ' this method returned True for the same accessor.
            If (accessor.prev.result.TypeId = OfficeCustomXMLPartsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, 2 parts give value = 2, which is wrapped as IntegerType.Result(2).
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeCustomXMLPrefixMappingsType value under the key "customxmlprefixmappings".
    ''' </summary>
    Public Class action_customxmlprefixmappings_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customxmlprefixmappings", attributes, OfficeCustomXMLPrefixMappingsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The resolver, scope and context parameters are not consulted; acceptance depends
            ' only on the previous result's type id.
            If (accessor.prev.result.TypeId = OfficeCustomXMLPrefixMappingsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' With no mappings the count is 0, and that still produces a resolved integer result
            ' rather than a failure.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeCustomXMLSchemaCollectionType value under the key
    ''' "customxmlschemacollection".
    ''' </summary>
    Public Class action_customxmlschemacollection_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customxmlschemacollection", attributes, OfficeCustomXMLSchemaCollectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only OfficeCustomXMLSchemaCollectionType.Id; node and part values are tested
            ' by their own actions against their own ids.
            If (accessor.prev.result.TypeId = OfficeCustomXMLSchemaCollectionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, a schema collection with 1 schema yields value = 1.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeCustomXMLValidationErrorsType value under the key
    ''' "customxmlvalidationerrors".
    ''' </summary>
    Public Class action_customxmlvalidationerrors_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customxmlvalidationerrors", attributes, OfficeCustomXMLValidationErrorsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Like every action here, Execute ignores resolver, scope and context and works only
            ' from accessor.prev.result.
            Dim obj = accessor.prev.result.Obj

            ' For example, 0 validation errors gives 0 and 7 errors gives 7; either way the
            ' accessor ends up resolved.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeDocumentInspectorsType value under the key "documentinspectors".
    ''' </summary>
    Public Class action_documentinspectors_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' IntegerType.Id here must agree with the outer ResultTypeIds, because the resolver
            ' advertises only that result type.
            MyBase.New("documentinspectors", attributes, OfficeDocumentInspectorsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeDocumentInspectorsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' If reading Count throws, the method exits before resolved is set, so the accessor is
            ' left unresolved by this action.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeDocumentLibraryVersionsType value under the key "documentlibraryversions".
    ''' </summary>
    Public Class action_documentlibraryversions_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("documentlibraryversions", attributes, OfficeDocumentLibraryVersionsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' For any other type id this returns False without touching the accessor.
            If (accessor.prev.result.TypeId = OfficeDocumentLibraryVersionsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, three stored versions give value = 3.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeDocumentPropertiesType value under the key "documentproperties".
    ''' </summary>
    Public Class action_documentproperties_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The key passed as the first base-constructor argument differs from the key of each
            ' of the other 36 actions in this file.
            MyBase.New("documentproperties", attributes, OfficeDocumentPropertiesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeDocumentPropertiesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, 25 properties give 25. The number is passed on with no change beyond
            ' what IntegerType.Result does.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeFileDialogFiltersType value under the key "filedialogfilters".
    ''' </summary>
    Public Class action_filedialogfilters_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("filedialogfilters", attributes, OfficeFileDialogFiltersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' CanHandle and Execute both read accessor.prev.result, so the check only holds if the
            ' previous result is not swapped between the two calls.
            If (accessor.prev.result.TypeId = OfficeFileDialogFiltersType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, a filter list with 2 entries yields 2.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeFileDialogSelectedItemsType value under the key "filedialogselecteditems".
    ''' </summary>
    Public Class action_filedialogselecteditems_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Attributes arrive from the outer InitializeMetadata, which passes None here as it
            ' does for all 37 actions.
            MyBase.New("filedialogselecteditems", attributes, OfficeFileDialogSelectedItemsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeFileDialogSelectedItemsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' When nothing is selected, value is 0, and the accessor is still marked resolved with
            ' that 0.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeFileTypesType value under the key "filetypes".
    ''' </summary>
    Public Class action_filetypes_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("filetypes", attributes, OfficeFileTypesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This is exact equality on the id string, not a type-compatibility test, so a value
            ' is accepted only if its TypeId is this very id.
            If (accessor.prev.result.TypeId = OfficeFileTypesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, a file-type list with 5 entries gives value = 5.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeGradientStopsType value under the key "gradientstops".
    ''' </summary>
    Public Class action_gradientstops_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("gradientstops", attributes, OfficeGradientStopsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Rejects any previous result whose TypeId is not OfficeGradientStopsType.Id,
            ' including the text and theme types handled further down.
            If (accessor.prev.result.TypeId = OfficeGradientStopsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, a two-stop gradient gives 2.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeMetaPropertiesType value under the key "metaproperties".
    ''' </summary>
    Public Class action_metaproperties_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("metaproperties", attributes, OfficeMetaPropertiesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only OfficeMetaPropertiesType.Id; document-property values carry a different
            ' id and reach the documentproperties action instead.
            If (accessor.prev.result.TypeId = OfficeMetaPropertiesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' The count is read from the wrapped object itself, not from the result wrapper, which
            ' is why .Obj is taken first.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeODSOColumnsType value under the key "odsocolumns".
    ''' </summary>
    Public Class action_odsocolumns_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("odsocolumns", attributes, OfficeODSOColumnsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only for OfficeODSOColumnsType.Id; filter values of the same family are
            ' tested by the next action.
            If (accessor.prev.result.TypeId = OfficeODSOColumnsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, a source with 6 columns yields value = 6.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeODSOFiltersType value under the key "odsofilters".
    ''' </summary>
    Public Class action_odsofilters_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("odsofilters", attributes, OfficeODSOFiltersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Compares against OfficeODSOFiltersType.Id only; the columns action above does not
            ' accept this id.
            If (accessor.prev.result.TypeId = OfficeODSOFiltersType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' With no filters defined the count is 0, which is wrapped and returned like any other
            ' value.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficePermissionType value under the key "permission".
    ''' </summary>
    Public Class action_permission_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Even though the key is singular, the accepted value is expected to expose Count just
            ' like the collection types.
            If (accessor.prev.result.TypeId = OfficePermissionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, a permission object reporting 4 entries gives value = 4.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeRulerLevels2Type value under the key "rulerlevels2".
    ''' </summary>
    Public Class action_rulerlevels2_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("rulerlevels2", attributes, OfficeRulerLevels2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The trailing 2 is part of the id being compared and must match exactly; the name is
            ' used here as it stands.
            If (accessor.prev.result.TypeId = OfficeRulerLevels2Type.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, a ruler with 5 levels yields 5.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeScopeFoldersType value under the key "scopefolders".
    ''' </summary>
    Public Class action_scopefolders_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("scopefolders", attributes, OfficeScopeFoldersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Scope-folder values are accepted here only; search-folder values carry their own id
            ' and go to the next action.
            If (accessor.prev.result.TypeId = OfficeScopeFoldersType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, 3 folders in the scope give value = 3.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeSearchFoldersType value under the key "searchfolders".
    ''' </summary>
    Public Class action_searchfolders_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("searchfolders", attributes, OfficeSearchFoldersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns False for every type id other than OfficeSearchFoldersType.Id, including the
            ' scope-folder id above.
            If (accessor.prev.result.TypeId = OfficeSearchFoldersType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' An empty folder list gives 0; Count is read once, with no enumeration of the items.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeSearchScopesType value under the key "searchscopes".
    ''' </summary>
    Public Class action_searchscopes_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("searchscopes", attributes, OfficeSearchScopesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only the search-scope id; the folder types that share the search naming are
            ' checked by their own actions.
            If (accessor.prev.result.TypeId = OfficeSearchScopesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, 2 scopes give value = 2.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeServerPolicyType value under the key "serverpolicy".
    ''' </summary>
    Public Class action_serverpolicy_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("serverpolicy", attributes, OfficeServerPolicyType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' As with permission, the singular-named type is accepted by exact id match and is
            ' then read through Count.
            If (accessor.prev.result.TypeId = OfficeServerPolicyType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' If the policy object exposes no Count, the read throws here before any result is
            ' stored.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeSharedWorkspaceFilesType value under the key "sharedworkspacefiles".
    ''' </summary>
    Public Class action_sharedworkspacefiles_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefiles", attributes, OfficeSharedWorkspaceFilesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This action and the next four share the shared-workspace prefix; each matches only
            ' its own id.
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceFilesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, 8 files give value = 8.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeSharedWorkspaceFoldersType value under the key "sharedworkspacefolders".
    ''' </summary>
    Public Class action_sharedworkspacefolders_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefolders", attributes, OfficeSharedWorkspaceFoldersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only OfficeSharedWorkspaceFoldersType.Id; a files value is handled by the
            ' action above.
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceFoldersType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, 0 folders gives a resolved result of 0.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeSharedWorkspaceLinksType value under the key "sharedworkspacelinks".
    ''' </summary>
    Public Class action_sharedworkspacelinks_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacelinks", attributes, OfficeSharedWorkspaceLinksType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the links id passes; other shared-workspace ids return False here.
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceLinksType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, 3 links give value = 3.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeSharedWorkspaceMembersType value under the key "sharedworkspacemembers".
    ''' </summary>
    Public Class action_sharedworkspacemembers_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacemembers", attributes, OfficeSharedWorkspaceMembersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True solely for OfficeSharedWorkspaceMembersType.Id.
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceMembersType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, a workspace with 10 members gives 10, wrapped as
            ' IntegerType.Result(10).
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeSharedWorkspaceTasksType value under the key "sharedworkspacetasks".
    ''' </summary>
    Public Class action_sharedworkspacetasks_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetasks", attributes, OfficeSharedWorkspaceTasksType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only the shared-workspace tasks id; workflow tasks carry a different id and
            ' are counted by the workflowtasks action.
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceTasksType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, 4 open and 2 finished tasks held in one collection give value = 6.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeSignatureSetType value under the key "signatureset".
    ''' </summary>
    Public Class action_signatureset_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("signatureset", attributes, OfficeSignatureSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only OfficeSignatureSetType.Id, by exact comparison.
            If (accessor.prev.result.TypeId = OfficeSignatureSetType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' An unsigned document's signature set gives 0 here, still producing a resolved
            ' integer.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeTabStops2Type value under the key "tabstops2".
    ''' </summary>
    Public Class action_tabstops2_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tabstops2", attributes, OfficeTabStops2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The suffix 2 belongs to the compared id; a value tagged with any other id returns
            ' False.
            If (accessor.prev.result.TypeId = OfficeTabStops2Type.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, 3 tab stops give value = 3.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeTextRange2Type value under the key "textrange2".
    ''' </summary>
    Public Class action_textrange2_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only OfficeTextRange2Type.Id; Execute then reads Count from the text-range
            ' object itself.
            If (accessor.prev.result.TypeId = OfficeTextRange2Type.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' Whatever Count returns on this object becomes the integer result; no other property
            ' is consulted.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeThemeColorSchemeType value under the key "themecolorscheme".
    ''' </summary>
    Public Class action_themecolorscheme_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("themecolorscheme", attributes, OfficeThemeColorSchemeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only the color-scheme id; the theme-font value matches the next action
            ' instead.
            If (accessor.prev.result.TypeId = OfficeThemeColorSchemeType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, a scheme holding 12 colors yields value = 12.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeThemeFontsType value under the key "themefonts".
    ''' </summary>
    Public Class action_themefonts_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("themefonts", attributes, OfficeThemeFontsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only for OfficeThemeFontsType.Id; web-page fonts carry their own id.
            If (accessor.prev.result.TypeId = OfficeThemeFontsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, 2 theme fonts give value = 2.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeWebPageFontsType value under the key "webpagefonts".
    ''' </summary>
    Public Class action_webpagefonts_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("webpagefonts", attributes, OfficeWebPageFontsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only OfficeWebPageFontsType.Id, which is distinct from the theme-font id
            ' tested above.
            If (accessor.prev.result.TypeId = OfficeWebPageFontsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' The raw Count is wrapped without range checks; any value Count returns is passed on
            ' to IntegerType.Result.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeWorkflowTasksType value under the key "workflowtasks".
    ''' </summary>
    Public Class action_workflowtasks_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workflowtasks", attributes, OfficeWorkflowTasksType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only OfficeWorkflowTasksType.Id; shared-workspace task values are counted by
            ' their own action.
            If (accessor.prev.result.TypeId = OfficeWorkflowTasksType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, 5 workflow tasks give value = 5.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts an OfficeWorkflowTemplatesType value under the key "workflowtemplates"; this is the
    ''' last action, matching the final entries in InitializeMetadata and SubjectTypeIds.
    ''' </summary>
    Public Class action_workflowtemplates_count : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workflowtemplates", attributes, OfficeWorkflowTemplatesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only for OfficeWorkflowTemplatesType.Id.
            If (accessor.prev.result.TypeId = OfficeWorkflowTemplatesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' For example, 1 template gives 1. As in every action, a Nothing object or one without
            ' Count makes this read throw before the accessor is resolved.
            Dim value = obj.Count
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
