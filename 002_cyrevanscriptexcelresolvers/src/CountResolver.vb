' Supplies a MEF-exported element resolver named "Count" that gives the number of items in an
' Excel collection object. InitializeMetadata fills the inherited _actions list with one action
' per supported collection type, and each action pairs one subject type id with an integer result
' type. When resolving, an action's CanHandle accepts an accessor only if the result held by
' accessor.prev carries that action's subject type id. Execute then reads Count from that object,
' wraps it as an integer result, stores it on the accessor and marks it resolved. Execute does no
' type check of its own, so it relies on CanHandle having matched first. SubjectTypeIds and
' ResultTypeIds advertise, as comma-separated strings, which inputs and outputs the resolver as a
' whole covers.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Partial Public Class CountResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers 86 actions, one per collection type named in SubjectTypeIds, in the same
    ''' alphabetical order as that list. To support a new collection, add both an action here and
    ''' its type id in SubjectTypeIds, so that what the resolver advertises and what it can handle
    ''' stay in step.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Every action in this method is built with 0 as its ResolverActionAttributes argument, so
        ' none of them sets any attribute.
        Dim action As action_actions_count = New action_actions_count(0)
        ' _actions is inherited from AbstractExcelResolver, and the actions are added to it in
        ' this order one after another.
        _actions.Add(action)
        Dim action2 As action_addins_count = New action_addins_count(0)
        _actions.Add(action2)
        Dim action3 As action_adjustments_count = New action_adjustments_count(0)
        _actions.Add(action3)
        Dim action4 As action_alloweditranges_count = New action_alloweditranges_count(0)
        _actions.Add(action4)
        Dim action5 As action_areas_count = New action_areas_count(0)
        _actions.Add(action5)
        Dim action6 As action_axes_count = New action_axes_count(0)
        _actions.Add(action6)
        Dim action7 As action_borders_count = New action_borders_count(0)
        _actions.Add(action7)
        Dim action8 As action_calculatedfields_count = New action_calculatedfields_count(0)
        _actions.Add(action8)
        Dim action9 As action_calculateditems_count = New action_calculateditems_count(0)
        _actions.Add(action9)
        Dim action10 As action_calculatedmembers_count = New action_calculatedmembers_count(0)
        _actions.Add(action10)
        Dim action11 As action_characters_count = New action_characters_count(0)
        _actions.Add(action11)
        Dim action12 As action_chartgroups_count = New action_chartgroups_count(0)
        _actions.Add(action12)
        Dim action13 As action_chartobjects_count = New action_chartobjects_count(0)
        _actions.Add(action13)
        Dim action14 As action_charts_count = New action_charts_count(0)
        _actions.Add(action14)
        Dim action15 As action_colorscalecriteria_count = New action_colorscalecriteria_count(0)
        _actions.Add(action15)
        Dim action16 As action_colorstops_count = New action_colorstops_count(0)
        _actions.Add(action16)
        Dim action17 As action_comments_count = New action_comments_count(0)
        _actions.Add(action17)
        Dim action18 As action_connections_count = New action_connections_count(0)
        _actions.Add(action18)
        Dim action19 As action_cubefields_count = New action_cubefields_count(0)
        _actions.Add(action19)
        Dim action20 As action_customproperties_count = New action_customproperties_count(0)
        _actions.Add(action20)
        Dim action21 As action_customviews_count = New action_customviews_count(0)
        _actions.Add(action21)
        Dim action22 As action_datalabels_count = New action_datalabels_count(0)
        _actions.Add(action22)
        Dim action23 As action_dialogs_count = New action_dialogs_count(0)
        _actions.Add(action23)
        Dim action24 As action_filter_count = New action_filter_count(0)
        _actions.Add(action24)
        Dim action25 As action_filters_count = New action_filters_count(0)
        _actions.Add(action25)
        Dim action26 As action_formatconditions_count = New action_formatconditions_count(0)
        _actions.Add(action26)
        Dim action27 As action_groupshapes_count = New action_groupshapes_count(0)
        _actions.Add(action27)
        Dim action28 As action_hpagebreaks_count = New action_hpagebreaks_count(0)
        _actions.Add(action28)
        Dim action29 As action_hyperlinks_count = New action_hyperlinks_count(0)
        _actions.Add(action29)
        Dim action30 As action_iconcriteria_count = New action_iconcriteria_count(0)
        _actions.Add(action30)
        Dim action31 As action_iconset_count = New action_iconset_count(0)
        _actions.Add(action31)
        Dim action32 As action_iconsets_count = New action_iconsets_count(0)
        _actions.Add(action32)
        Dim action33 As action_legendentries_count = New action_legendentries_count(0)
        _actions.Add(action33)
        Dim action34 As action_listcolumns_count = New action_listcolumns_count(0)
        _actions.Add(action34)
        Dim action35 As action_listobjects_count = New action_listobjects_count(0)
        _actions.Add(action35)
        Dim action36 As action_listrows_count = New action_listrows_count(0)
        _actions.Add(action36)
        Dim action37 As action_names_count = New action_names_count(0)
        _actions.Add(action37)
        Dim action38 As action_odbcerrors_count = New action_odbcerrors_count(0)
        _actions.Add(action38)
        Dim action39 As action_oledberrors_count = New action_oledberrors_count(0)
        _actions.Add(action39)
        Dim action40 As action_oleobjects_count = New action_oleobjects_count(0)
        _actions.Add(action40)
        Dim action41 As action_pages_count = New action_pages_count(0)
        _actions.Add(action41)
        Dim action42 As action_panes_count = New action_panes_count(0)
        _actions.Add(action42)
        Dim action43 As action_parameters_count = New action_parameters_count(0)
        _actions.Add(action43)
        Dim action44 As action_phonetics_count = New action_phonetics_count(0)
        _actions.Add(action44)
        Dim action45 As action_pivotcaches_count = New action_pivotcaches_count(0)
        _actions.Add(action45)
        Dim action46 As action_pivotfields_count = New action_pivotfields_count(0)
        _actions.Add(action46)
        Dim action47 As action_pivotfilters_count = New action_pivotfilters_count(0)
        _actions.Add(action47)
        Dim action48 As action_pivotformulas_count = New action_pivotformulas_count(0)
        _actions.Add(action48)
        Dim action49 As action_pivotitemlist_count = New action_pivotitemlist_count(0)
        _actions.Add(action49)
        Dim action50 As action_pivotitems_count = New action_pivotitems_count(0)
        _actions.Add(action50)
        Dim action51 As action_pivotlinecells_count = New action_pivotlinecells_count(0)
        _actions.Add(action51)
        Dim action52 As action_pivotlines_count = New action_pivotlines_count(0)
        _actions.Add(action52)
        Dim action53 As action_pivottables_count = New action_pivottables_count(0)
        _actions.Add(action53)
        Dim action54 As action_points_count = New action_points_count(0)
        _actions.Add(action54)
        Dim action55 As action_publishobjects_count = New action_publishobjects_count(0)
        _actions.Add(action55)
        Dim action56 As action_querytables_count = New action_querytables_count(0)
        _actions.Add(action56)
        Dim action57 As action_range_count = New action_range_count(0)
        _actions.Add(action57)
        Dim action58 As action_ranges_count = New action_ranges_count(0)
        _actions.Add(action58)
        Dim action59 As action_recentfiles_count = New action_recentfiles_count(0)
        _actions.Add(action59)
        Dim action60 As action_scenarios_count = New action_scenarios_count(0)
        _actions.Add(action60)
        Dim action61 As action_seriescollection_count = New action_seriescollection_count(0)
        _actions.Add(action61)
        Dim action62 As action_serverviewableitems_count = New action_serverviewableitems_count(0)
        _actions.Add(action62)
        Dim action63 As action_shapenodes_count = New action_shapenodes_count(0)
        _actions.Add(action63)
        Dim action64 As action_shaperange_count = New action_shaperange_count(0)
        _actions.Add(action64)
        Dim action65 As action_shapes_count = New action_shapes_count(0)
        _actions.Add(action65)
        Dim action66 As action_sheets_count = New action_sheets_count(0)
        _actions.Add(action66)
        Dim action67 As action_sheetviews_count = New action_sheetviews_count(0)
        _actions.Add(action67)
        Dim action68 As action_smarttagactions_count = New action_smarttagactions_count(0)
        _actions.Add(action68)
        Dim action69 As action_smarttagrecognizers_count = New action_smarttagrecognizers_count(0)
        _actions.Add(action69)
        Dim action70 As action_smarttags_count = New action_smarttags_count(0)
        _actions.Add(action70)
        Dim action71 As action_sortfields_count = New action_sortfields_count(0)
        _actions.Add(action71)
        Dim action72 As action_styles_count = New action_styles_count(0)
        _actions.Add(action72)
        Dim action73 As action_tablestyleelements_count = New action_tablestyleelements_count(0)
        _actions.Add(action73)
        Dim action74 As action_tablestyles_count = New action_tablestyles_count(0)
        _actions.Add(action74)
        Dim action75 As action_trendlines_count = New action_trendlines_count(0)
        _actions.Add(action75)
        Dim action76 As action_usedobjects_count = New action_usedobjects_count(0)
        _actions.Add(action76)
        Dim action77 As action_useraccesslist_count = New action_useraccesslist_count(0)
        _actions.Add(action77)
        Dim action78 As action_vpagebreaks_count = New action_vpagebreaks_count(0)
        _actions.Add(action78)
        Dim action79 As action_watches_count = New action_watches_count(0)
        _actions.Add(action79)
        Dim action80 As action_windows_count = New action_windows_count(0)
        _actions.Add(action80)
        Dim action81 As action_workbooks_count = New action_workbooks_count(0)
        _actions.Add(action81)
        ' The worksheet-function action is the only one here that declares parameters. Its 30
        ' parameters are attached before the action goes into _actions.
        Dim action82 As action_worksheetfunction_count = New action_worksheetfunction_count(0)
        ' Each parameter is built the same way: a name running from "Arg1" to "Arg30",
        ' ObjectType.Id as its type, and False as the third constructor argument. The name is the
        ' only thing that differs between them.
        Dim arg1 As ElementResolverParameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action82.Add(arg1)
        Dim arg2 As ElementResolverParameter = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action82.Add(arg2)
        Dim arg3 As ElementResolverParameter = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action82.Add(arg3)
        Dim arg4 As ElementResolverParameter = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action82.Add(arg4)
        Dim arg5 As ElementResolverParameter = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action82.Add(arg5)
        Dim arg6 As ElementResolverParameter = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action82.Add(arg6)
        Dim arg7 As ElementResolverParameter = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action82.Add(arg7)
        Dim arg8 As ElementResolverParameter = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        action82.Add(arg8)
        Dim arg9 As ElementResolverParameter = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        action82.Add(arg9)
        Dim arg10 As ElementResolverParameter = New ElementResolverParameter("Arg10", ObjectType.Id, False)
        action82.Add(arg10)
        Dim arg11 As ElementResolverParameter = New ElementResolverParameter("Arg11", ObjectType.Id, False)
        action82.Add(arg11)
        Dim arg12 As ElementResolverParameter = New ElementResolverParameter("Arg12", ObjectType.Id, False)
        action82.Add(arg12)
        Dim arg13 As ElementResolverParameter = New ElementResolverParameter("Arg13", ObjectType.Id, False)
        action82.Add(arg13)
        Dim arg14 As ElementResolverParameter = New ElementResolverParameter("Arg14", ObjectType.Id, False)
        action82.Add(arg14)
        Dim arg15 As ElementResolverParameter = New ElementResolverParameter("Arg15", ObjectType.Id, False)
        action82.Add(arg15)
        Dim arg16 As ElementResolverParameter = New ElementResolverParameter("Arg16", ObjectType.Id, False)
        action82.Add(arg16)
        Dim arg17 As ElementResolverParameter = New ElementResolverParameter("Arg17", ObjectType.Id, False)
        action82.Add(arg17)
        Dim arg18 As ElementResolverParameter = New ElementResolverParameter("Arg18", ObjectType.Id, False)
        action82.Add(arg18)
        Dim arg19 As ElementResolverParameter = New ElementResolverParameter("Arg19", ObjectType.Id, False)
        action82.Add(arg19)
        Dim arg20 As ElementResolverParameter = New ElementResolverParameter("Arg20", ObjectType.Id, False)
        action82.Add(arg20)
        Dim arg21 As ElementResolverParameter = New ElementResolverParameter("Arg21", ObjectType.Id, False)
        action82.Add(arg21)
        Dim arg22 As ElementResolverParameter = New ElementResolverParameter("Arg22", ObjectType.Id, False)
        action82.Add(arg22)
        Dim arg23 As ElementResolverParameter = New ElementResolverParameter("Arg23", ObjectType.Id, False)
        action82.Add(arg23)
        Dim arg24 As ElementResolverParameter = New ElementResolverParameter("Arg24", ObjectType.Id, False)
        action82.Add(arg24)
        Dim arg25 As ElementResolverParameter = New ElementResolverParameter("Arg25", ObjectType.Id, False)
        action82.Add(arg25)
        Dim arg26 As ElementResolverParameter = New ElementResolverParameter("Arg26", ObjectType.Id, False)
        action82.Add(arg26)
        Dim arg27 As ElementResolverParameter = New ElementResolverParameter("Arg27", ObjectType.Id, False)
        action82.Add(arg27)
        Dim arg28 As ElementResolverParameter = New ElementResolverParameter("Arg28", ObjectType.Id, False)
        action82.Add(arg28)
        Dim arg29 As ElementResolverParameter = New ElementResolverParameter("Arg29", ObjectType.Id, False)
        action82.Add(arg29)
        Dim arg30 As ElementResolverParameter = New ElementResolverParameter("Arg30", ObjectType.Id, False)
        action82.Add(arg30)
        ' Added only after all 30 parameters are attached, so the action is complete by the time
        ' _actions holds it.
        _actions.Add(action82)
        ' The remaining three registrations go back to the plain, parameterless pattern used
        ' before the worksheet-function action.
        Dim action83 As action_worksheets_count = New action_worksheets_count(0)
        _actions.Add(action83)
        Dim action84 As action_xmlmaps_count = New action_xmlmaps_count(0)
        _actions.Add(action84)
        Dim action85 As action_xmlnamespaces_count = New action_xmlnamespaces_count(0)
        _actions.Add(action85)
        Dim action86 As action_xmlschemas_count = New action_xmlschemas_count(0)
        _actions.Add(action86)

    End Sub

    ''' <summary>
    ''' The display name of the resolver. TypeId, built from Id below, is its machine identifier.
    ''' </summary>
    Public Overrides ReadOnly Property Name As System.String
        Get
            Return "Count"
        End Get
    End Property

    ''' <summary>
    ''' Builds a single comma-separated string from the Id of 86 Excel collection types, with no
    ''' spaces and no trailing comma. The string is rebuilt by concatenation each time the property
    ''' is read.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As System.String
        Get
            ' The order matches the registrations in InitializeMetadata, including
            ' ExcelWorksheetFunctionType between ExcelWorkbooksType and ExcelWorksheetsType.
            Return ExcelActionsType.Id + "," + _
				ExcelAddInsType.Id + "," + _
				ExcelAdjustmentsType.Id + "," + _
				ExcelAllowEditRangesType.Id + "," + _
				ExcelAreasType.Id + "," + _
				ExcelAxesType.Id + "," + _
				ExcelBordersType.Id + "," + _
				ExcelCalculatedFieldsType.Id + "," + _
				ExcelCalculatedItemsType.Id + "," + _
				ExcelCalculatedMembersType.Id + "," + _
				ExcelCharactersType.Id + "," + _
				ExcelChartGroupsType.Id + "," + _
				ExcelChartObjectsType.Id + "," + _
				ExcelChartsType.Id + "," + _
				ExcelColorScaleCriteriaType.Id + "," + _
				ExcelColorStopsType.Id + "," + _
				ExcelCommentsType.Id + "," + _
				ExcelConnectionsType.Id + "," + _
				ExcelCubeFieldsType.Id + "," + _
				ExcelCustomPropertiesType.Id + "," + _
				ExcelCustomViewsType.Id + "," + _
				ExcelDataLabelsType.Id + "," + _
				ExcelDialogsType.Id + "," + _
				ExcelFilterType.Id + "," + _
				ExcelFiltersType.Id + "," + _
				ExcelFormatConditionsType.Id + "," + _
				ExcelGroupShapesType.Id + "," + _
				ExcelHPageBreaksType.Id + "," + _
				ExcelHyperlinksType.Id + "," + _
				ExcelIconCriteriaType.Id + "," + _
				ExcelIconSetType.Id + "," + _
				ExcelIconSetsType.Id + "," + _
				ExcelLegendEntriesType.Id + "," + _
				ExcelListColumnsType.Id + "," + _
				ExcelListObjectsType.Id + "," + _
				ExcelListRowsType.Id + "," + _
				ExcelNamesType.Id + "," + _
				ExcelODBCErrorsType.Id + "," + _
				ExcelOLEDBErrorsType.Id + "," + _
				ExcelOLEObjectsType.Id + "," + _
				ExcelPagesType.Id + "," + _
				ExcelPanesType.Id + "," + _
				ExcelParametersType.Id + "," + _
				ExcelPhoneticsType.Id + "," + _
				ExcelPivotCachesType.Id + "," + _
				ExcelPivotFieldsType.Id + "," + _
				ExcelPivotFiltersType.Id + "," + _
				ExcelPivotFormulasType.Id + "," + _
				ExcelPivotItemListType.Id + "," + _
				ExcelPivotItemsType.Id + "," + _
				ExcelPivotLineCellsType.Id + "," + _
				ExcelPivotLinesType.Id + "," + _
				ExcelPivotTablesType.Id + "," + _
				ExcelPointsType.Id + "," + _
				ExcelPublishObjectsType.Id + "," + _
				ExcelQueryTablesType.Id + "," + _
				ExcelRangeType.Id + "," + _
				ExcelRangesType.Id + "," + _
				ExcelRecentFilesType.Id + "," + _
				ExcelScenariosType.Id + "," + _
				ExcelSeriesCollectionType.Id + "," + _
				ExcelServerViewableItemsType.Id + "," + _
				ExcelShapeNodesType.Id + "," + _
				ExcelShapeRangeType.Id + "," + _
				ExcelShapesType.Id + "," + _
				ExcelSheetsType.Id + "," + _
				ExcelSheetViewsType.Id + "," + _
				ExcelSmartTagActionsType.Id + "," + _
				ExcelSmartTagRecognizersType.Id + "," + _
				ExcelSmartTagsType.Id + "," + _
				ExcelSortFieldsType.Id + "," + _
				ExcelStylesType.Id + "," + _
				ExcelTableStyleElementsType.Id + "," + _
				ExcelTableStylesType.Id + "," + _
				ExcelTrendlinesType.Id + "," + _
				ExcelUsedObjectsType.Id + "," + _
				ExcelUserAccessListType.Id + "," + _
				ExcelVPageBreaksType.Id + "," + _
				ExcelWatchesType.Id + "," + _
				ExcelWindowsType.Id + "," + _
				ExcelWorkbooksType.Id + "," + _
				ExcelWorksheetFunctionType.Id + "," + _
				ExcelWorksheetsType.Id + "," + _
				ExcelXmlMapsType.Id + "," + _
				ExcelXmlNamespacesType.Id + "," + _
				ExcelXmlSchemasType.Id
        End Get
    End Property

    ''' <summary>
    ''' Advertises two result types, integer and double, joined with a comma. Each action whose
    ''' constructor appears here declares only IntegerType.Id as its result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As System.String
        Get
            ' Both ids are qualified with the cyrevan.script.common namespace, which is also
            ' imported at the top.
            Return cyrevan.script.common.IntegerType.Id + "," + cyrevan.script.common.DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' A Shared id, so "excel.count" can be read without an instance. TypeId returns the same value
    ''' for each instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As System.String
        Get
            Return "excel.count"
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the Shared Id, so the instance and type-level identifiers cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As System.String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' "count" is returned as the image key. Any lookup of that key happens outside this class.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "count"
        End Get
    End Property

    ''' <summary>
    ''' Counts the items of an object whose type id is ExcelActionsType.Id. The add-ins and
    ''' adjustments actions follow the same constructor pattern, differing only in name and subject
    ''' type.
    ''' </summary>
    Public Class action_actions_count
        Inherits ElementResolverAction

        ''' <summary>
        ''' The attributes come from the caller. InitializeMetadata passes 0.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor takes the action name "actions", the attributes, the subject
            ' type id it accepts, and IntegerType.Id as the type of value it produces.
            MyBase.New("actions", attributes, ExcelActionsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Selection is based only on the type id of the result held by accessor.prev. The
        ''' resolver, scope and context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As System.Boolean
            ' Only an exact string match on the type id is accepted. Any other type id falls
            ' through to False.
            If accessor.prev.result.TypeId = ExcelActionsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Gets the count from the result held by accessor.prev and writes it back onto the same
        ''' accessor. The resolver, scope and context arguments are unused.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As System.Object
            ' Obj is the wrapped object itself, not the result wrapper that holds it.
            Dim actions = accessor.prev.result.Obj
            ' Count is read from whatever object Obj holds. Apart from the type-id test in
            ' CanHandle, nothing here checks that the object exposes Count.
            Dim result = actions.Count
            ' The raw count is wrapped through IntegerType.Result so that later steps see a typed
            ' result, not a bare number. For example, a collection holding 4 actions yields an
            ' integer result holding 4.
            accessor.result = cyrevan.script.common.IntegerType.Result(result)
            ' The accessor is flagged as resolved only after its result has been assigned, so a
            ' resolved accessor always carries the count.
            accessor.resolved = True
            ' The same value is both stored on the accessor and returned, so callers can use
            ' either one.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same pattern as action_actions_count, but it accepts only results whose type id is
    ''' ExcelAddInsType.Id.
    ''' </summary>
    Public Class action_addins_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("addins", attributes, ExcelAddInsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the accessor only if the result held by accessor.prev has the add-ins type id.
        ''' Any other subject returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As System.Boolean
            If accessor.prev.result.TypeId = ExcelAddInsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads Count from the add-ins object held by accessor.prev, wraps it as an integer
        ''' result, marks the accessor resolved and returns the result. For example, 3 loaded
        ''' add-ins become an integer result holding 3.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As System.Object
            Dim addins = accessor.prev.result.Obj
            Dim result = addins.Count
            accessor.result = cyrevan.script.common.IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Partial Public Class action_adjustments_count
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers the name "adjustments", the given attributes, ExcelAdjustmentsType.Id as the
        ''' subject type, and IntegerType.Id as the result type, in the same way as the two action
        ''' classes above.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("adjustments", attributes, ExcelAdjustmentsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

    End Class

End Class
