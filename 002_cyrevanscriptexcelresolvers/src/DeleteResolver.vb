' Adds a script-level delete() member for many Excel object types. The class is exported through
' MEF as an element resolver and fills its action list with one nested action class per supported
' Excel type. Each action's CanHandle compares the type id of the previous element in the accessor
' chain with the single Excel type it serves. Its Execute then takes the wrapped object from that
' previous result, calls Delete on it through late binding and writes a result back into the
' accessor. Actions whose Delete value is kept wrap it with ObjectType, and the rest store
' EmptyType's result. Range, ServerViewableItems and ShapeNodes also declare a parameter, and
' their Execute reads accessor.param1 through ScriptUtils.ParseAccessorParam.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.attributes
Imports cyrevan.script.excel.attributes.MetaDecl
Imports cyrevan.script.excel.meta

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract. A composition
''' container that imports that contract can therefore find it without a direct reference to this
''' type.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class DeleteResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Shared, so other code can read this resolver's key without holding an instance. The instance
    ''' TypeId below returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.delete"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Delegates to the shared Id rather than repeating the literal, so the shared key and
            ' the instance key cannot drift apart.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Display name of the resolver. It is separate from the dotted key returned by Id.
            Return "Delete"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins with commas every Excel type id that one of the nested actions serves, in the
            ' same alphabetical order as the registrations in InitializeMetadata. For example, the
            ' first two entries produce AboveAverage's id, then a comma, then AllowEditRange's id.
            ' The string has no trailing comma. When an action class is added or removed below,
            ' this list and the registrations have to be changed together to keep them in
            ' agreement.
            Return ExcelAboveAverageType.Id & "," & ExcelAllowEditRangeType.Id & "," & ExcelAxisType.Id & "," & ExcelAxisTitleType.Id & "," & ExcelCalculatedMemberType.Id & "," & ExcelCharactersType.Id & "," & ExcelChartType.Id & "," & ExcelChartObjectType.Id & "," & ExcelChartObjectsType.Id & "," & ExcelChartsType.Id & "," & ExcelChartTitleType.Id & "," & ExcelColorScaleType.Id & "," & ExcelColorStopType.Id & "," & ExcelCommentType.Id & "," & ExcelCubeFieldType.Id & "," & ExcelCustomPropertyType.Id & "," & ExcelCustomViewType.Id & "," & ExcelDatabarType.Id & "," & ExcelDataLabelType.Id & "," & ExcelDataLabelsType.Id & "," & ExcelDataTableType.Id & "," & ExcelDisplayUnitLabelType.Id & "," & ExcelDownBarsType.Id & "," & ExcelDropLinesType.Id & "," & ExcelErrorBarsType.Id & "," & ExcelFormatConditionType.Id & "," & ExcelFormatConditionsType.Id & "," & ExcelGridlinesType.Id & "," & ExcelHiLoLinesType.Id & "," & ExcelHPageBreakType.Id & "," & ExcelHyperlinkType.Id & "," & ExcelHyperlinksType.Id & "," & ExcelIconSetConditionType.Id & "," & ExcelLeaderLinesType.Id & "," & ExcelLegendType.Id & "," & ExcelLegendEntryType.Id & "," & ExcelLegendKeyType.Id & "," & ExcelListColumnType.Id & "," & ExcelListObjectType.Id & "," & ExcelListRowType.Id & "," & ExcelNameType.Id & "," & ExcelOLEObjectType.Id & "," & ExcelOLEObjectsType.Id & "," & ExcelParametersType.Id & "," & ExcelPhoneticsType.Id & "," & ExcelPivotFieldType.Id & "," & ExcelPivotFilterType.Id & "," & ExcelPivotFormulaType.Id & "," & ExcelPivotItemType.Id & "," & ExcelPointType.Id & "," & ExcelPublishObjectType.Id & "," & ExcelPublishObjectsType.Id & "," & ExcelQueryTableType.Id & "," & ExcelRangeType.Id & "," & ExcelRecentFileType.Id & "," & ExcelScenarioType.Id & "," & ExcelSeriesType.Id & "," & ExcelSeriesLinesType.Id & "," & ExcelServerViewableItemsType.Id & "," & ExcelShapeType.Id & "," & ExcelShapeNodesType.Id & "," & ExcelShapeRangeType.Id & "," & ExcelSheetsType.Id & "," & ExcelSmartTagType.Id & "," & ExcelSortFieldType.Id & "," & ExcelSoundNoteType.Id & "," & ExcelStyleType.Id & "," & ExcelTableStyleType.Id & "," & ExcelTickLabelsType.Id & "," & ExcelTop10Type.Id & "," & ExcelTrendlineType.Id & "," & ExcelUniqueValuesType.Id & "," & ExcelUpBarsType.Id & "," & ExcelUserAccessType.Id & "," & ExcelValidationType.Id & "," & ExcelVPageBreakType.Id & "," & ExcelWatchType.Id & "," & ExcelWatchesType.Id & "," & ExcelWorkbookConnectionType.Id & "," & ExcelWorksheetType.Id & "," & ExcelWorksheetsType.Id & "," & ExcelXmlMapType.Id
        End Get

    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The resolver as a whole reports ObjectType.Id. Each action also states its own
            ' result type as the fourth base-constructor argument, and that is EmptyType.Id for
            ' the actions whose Delete value is discarded.
            Return ObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' A single image key string, returned unchanged on every read.
            Return "delete"
        End Get
    End Property

    ''' <summary>
    ''' Fills the inherited _actions collection. Each supported Excel type gets one action, built
    ''' with ResolverActionAttributes.None. The three actions that accept an argument also get an
    ''' ElementResolverParameter attached before they are added.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' action [aboveaverage].delete()
        Dim action_aboveaverage_delete As IElementResolverAction
        ' None of the nested action classes declares fields of its own. Everything a call needs
        ' arrives through the accessor argument of CanHandle and Execute.
        action_aboveaverage_delete = New action_aboveaverage_delete(ResolverActionAttributes.None)
        ' One registration per Excel type. The types registered here match one for one the ids
        ' listed in SubjectTypeIds.
        _actions.Add(action_aboveaverage_delete)

        ' action [alloweditrange].delete()
        Dim action_alloweditrange_delete As IElementResolverAction
        action_alloweditrange_delete = New action_alloweditrange_delete(ResolverActionAttributes.None)
        _actions.Add(action_alloweditrange_delete)

        ' action [axis].delete()
        Dim action_axis_delete As IElementResolverAction
        action_axis_delete = New action_axis_delete(ResolverActionAttributes.None)
        _actions.Add(action_axis_delete)

        ' action [axistitle].delete()
        Dim action_axistitle_delete As IElementResolverAction
        action_axistitle_delete = New action_axistitle_delete(ResolverActionAttributes.None)
        _actions.Add(action_axistitle_delete)

        ' action [calculatedmember].delete()
        Dim action_calculatedmember_delete As IElementResolverAction
        action_calculatedmember_delete = New action_calculatedmember_delete(ResolverActionAttributes.None)
        _actions.Add(action_calculatedmember_delete)

        ' action [characters].delete()
        Dim action_characters_delete As IElementResolverAction
        action_characters_delete = New action_characters_delete(ResolverActionAttributes.None)
        _actions.Add(action_characters_delete)

        ' action [chart].delete()
        Dim action_chart_delete As IElementResolverAction
        action_chart_delete = New action_chart_delete(ResolverActionAttributes.None)
        _actions.Add(action_chart_delete)

        ' action [chartobject].delete()
        Dim action_chartobject_delete As IElementResolverAction
        action_chartobject_delete = New action_chartobject_delete(ResolverActionAttributes.None)
        _actions.Add(action_chartobject_delete)

        ' action [chartobjects].delete()
        Dim action_chartobjects_delete As IElementResolverAction
        action_chartobjects_delete = New action_chartobjects_delete(ResolverActionAttributes.None)
        _actions.Add(action_chartobjects_delete)

        ' action [charts].delete()
        Dim action_charts_delete As IElementResolverAction
        action_charts_delete = New action_charts_delete(ResolverActionAttributes.None)
        _actions.Add(action_charts_delete)

        ' action [charttitle].delete()
        Dim action_charttitle_delete As IElementResolverAction
        action_charttitle_delete = New action_charttitle_delete(ResolverActionAttributes.None)
        _actions.Add(action_charttitle_delete)

        ' action [colorscale].delete()
        Dim action_colorscale_delete As IElementResolverAction
        action_colorscale_delete = New action_colorscale_delete(ResolverActionAttributes.None)
        _actions.Add(action_colorscale_delete)

        ' action [colorstop].delete()
        Dim action_colorstop_delete As IElementResolverAction
        action_colorstop_delete = New action_colorstop_delete(ResolverActionAttributes.None)
        _actions.Add(action_colorstop_delete)

        ' action [comment].delete()
        Dim action_comment_delete As IElementResolverAction
        action_comment_delete = New action_comment_delete(ResolverActionAttributes.None)
        _actions.Add(action_comment_delete)

        ' action [cubefield].delete()
        Dim action_cubefield_delete As IElementResolverAction
        action_cubefield_delete = New action_cubefield_delete(ResolverActionAttributes.None)
        _actions.Add(action_cubefield_delete)

        ' action [customproperty].delete()
        Dim action_customproperty_delete As IElementResolverAction
        action_customproperty_delete = New action_customproperty_delete(ResolverActionAttributes.None)
        _actions.Add(action_customproperty_delete)

        ' action [customview].delete()
        Dim action_customview_delete As IElementResolverAction
        action_customview_delete = New action_customview_delete(ResolverActionAttributes.None)
        _actions.Add(action_customview_delete)

        ' action [databar].delete()
        Dim action_databar_delete As IElementResolverAction
        action_databar_delete = New action_databar_delete(ResolverActionAttributes.None)
        _actions.Add(action_databar_delete)

        ' action [datalabel].delete()
        Dim action_datalabel_delete As IElementResolverAction
        action_datalabel_delete = New action_datalabel_delete(ResolverActionAttributes.None)
        _actions.Add(action_datalabel_delete)

        ' action [datalabels].delete()
        Dim action_datalabels_delete As IElementResolverAction
        action_datalabels_delete = New action_datalabels_delete(ResolverActionAttributes.None)
        _actions.Add(action_datalabels_delete)

        ' action [datatable].delete()
        Dim action_datatable_delete As IElementResolverAction
        action_datatable_delete = New action_datatable_delete(ResolverActionAttributes.None)
        _actions.Add(action_datatable_delete)

        ' action [displayunitlabel].delete()
        Dim action_displayunitlabel_delete As IElementResolverAction
        action_displayunitlabel_delete = New action_displayunitlabel_delete(ResolverActionAttributes.None)
        _actions.Add(action_displayunitlabel_delete)

        ' action [downbars].delete()
        Dim action_downbars_delete As IElementResolverAction
        action_downbars_delete = New action_downbars_delete(ResolverActionAttributes.None)
        _actions.Add(action_downbars_delete)

        ' action [droplines].delete()
        Dim action_droplines_delete As IElementResolverAction
        action_droplines_delete = New action_droplines_delete(ResolverActionAttributes.None)
        _actions.Add(action_droplines_delete)

        ' action [errorbars].delete()
        Dim action_errorbars_delete As IElementResolverAction
        action_errorbars_delete = New action_errorbars_delete(ResolverActionAttributes.None)
        _actions.Add(action_errorbars_delete)

        ' action [formatcondition].delete()
        Dim action_formatcondition_delete As IElementResolverAction
        action_formatcondition_delete = New action_formatcondition_delete(ResolverActionAttributes.None)
        _actions.Add(action_formatcondition_delete)

        ' action [formatconditions].delete()
        Dim action_formatconditions_delete As IElementResolverAction
        action_formatconditions_delete = New action_formatconditions_delete(ResolverActionAttributes.None)
        _actions.Add(action_formatconditions_delete)

        ' action [gridlines].delete()
        Dim action_gridlines_delete As IElementResolverAction
        action_gridlines_delete = New action_gridlines_delete(ResolverActionAttributes.None)
        _actions.Add(action_gridlines_delete)

        ' action [hilolines].delete()
        Dim action_hilolines_delete As IElementResolverAction
        action_hilolines_delete = New action_hilolines_delete(ResolverActionAttributes.None)
        _actions.Add(action_hilolines_delete)

        ' action [hpagebreak].delete()
        Dim action_hpagebreak_delete As IElementResolverAction
        action_hpagebreak_delete = New action_hpagebreak_delete(ResolverActionAttributes.None)
        _actions.Add(action_hpagebreak_delete)

        ' action [hyperlink].delete()
        Dim action_hyperlink_delete As IElementResolverAction
        action_hyperlink_delete = New action_hyperlink_delete(ResolverActionAttributes.None)
        _actions.Add(action_hyperlink_delete)

        ' action [hyperlinks].delete()
        Dim action_hyperlinks_delete As IElementResolverAction
        action_hyperlinks_delete = New action_hyperlinks_delete(ResolverActionAttributes.None)
        _actions.Add(action_hyperlinks_delete)

        ' action [iconsetcondition].delete()
        Dim action_iconsetcondition_delete As IElementResolverAction
        action_iconsetcondition_delete = New action_iconsetcondition_delete(ResolverActionAttributes.None)
        _actions.Add(action_iconsetcondition_delete)

        ' action [leaderlines].delete()
        Dim action_leaderlines_delete As IElementResolverAction
        action_leaderlines_delete = New action_leaderlines_delete(ResolverActionAttributes.None)
        _actions.Add(action_leaderlines_delete)

        ' action [legend].delete()
        Dim action_legend_delete As IElementResolverAction
        action_legend_delete = New action_legend_delete(ResolverActionAttributes.None)
        _actions.Add(action_legend_delete)

        ' action [legendentry].delete()
        Dim action_legendentry_delete As IElementResolverAction
        action_legendentry_delete = New action_legendentry_delete(ResolverActionAttributes.None)
        _actions.Add(action_legendentry_delete)

        ' action [legendkey].delete()
        Dim action_legendkey_delete As IElementResolverAction
        action_legendkey_delete = New action_legendkey_delete(ResolverActionAttributes.None)
        _actions.Add(action_legendkey_delete)

        ' action [listcolumn].delete()
        Dim action_listcolumn_delete As IElementResolverAction
        action_listcolumn_delete = New action_listcolumn_delete(ResolverActionAttributes.None)
        _actions.Add(action_listcolumn_delete)

        ' action [listobject].delete()
        Dim action_listobject_delete As IElementResolverAction
        action_listobject_delete = New action_listobject_delete(ResolverActionAttributes.None)
        _actions.Add(action_listobject_delete)

        ' action [listrow].delete()
        Dim action_listrow_delete As IElementResolverAction
        action_listrow_delete = New action_listrow_delete(ResolverActionAttributes.None)
        _actions.Add(action_listrow_delete)

        ' action [name].delete()
        Dim action_name_delete As IElementResolverAction
        action_name_delete = New action_name_delete(ResolverActionAttributes.None)
        _actions.Add(action_name_delete)

        ' action [oleobject].delete()
        Dim action_oleobject_delete As IElementResolverAction
        action_oleobject_delete = New action_oleobject_delete(ResolverActionAttributes.None)
        _actions.Add(action_oleobject_delete)

        ' action [oleobjects].delete()
        Dim action_oleobjects_delete As IElementResolverAction
        action_oleobjects_delete = New action_oleobjects_delete(ResolverActionAttributes.None)
        _actions.Add(action_oleobjects_delete)

        ' action [parameters].delete()
        Dim action_parameters_delete As IElementResolverAction
        action_parameters_delete = New action_parameters_delete(ResolverActionAttributes.None)
        _actions.Add(action_parameters_delete)

        ' action [phonetics].delete()
        Dim action_phonetics_delete As IElementResolverAction
        action_phonetics_delete = New action_phonetics_delete(ResolverActionAttributes.None)
        _actions.Add(action_phonetics_delete)

        ' action [pivotfield].delete()
        Dim action_pivotfield_delete As IElementResolverAction
        action_pivotfield_delete = New action_pivotfield_delete(ResolverActionAttributes.None)
        _actions.Add(action_pivotfield_delete)

        ' action [pivotfilter].delete()
        Dim action_pivotfilter_delete As IElementResolverAction
        action_pivotfilter_delete = New action_pivotfilter_delete(ResolverActionAttributes.None)
        _actions.Add(action_pivotfilter_delete)

        ' action [pivotformula].delete()
        Dim action_pivotformula_delete As IElementResolverAction
        action_pivotformula_delete = New action_pivotformula_delete(ResolverActionAttributes.None)
        _actions.Add(action_pivotformula_delete)

        ' action [pivotitem].delete()
        Dim action_pivotitem_delete As IElementResolverAction
        action_pivotitem_delete = New action_pivotitem_delete(ResolverActionAttributes.None)
        _actions.Add(action_pivotitem_delete)

        ' action [point].delete()
        Dim action_point_delete As IElementResolverAction
        action_point_delete = New action_point_delete(ResolverActionAttributes.None)
        _actions.Add(action_point_delete)

        ' action [publishobject].delete()
        Dim action_publishobject_delete As IElementResolverAction
        action_publishobject_delete = New action_publishobject_delete(ResolverActionAttributes.None)
        _actions.Add(action_publishobject_delete)

        ' action [publishobjects].delete()
        Dim action_publishobjects_delete As IElementResolverAction
        action_publishobjects_delete = New action_publishobjects_delete(ResolverActionAttributes.None)
        _actions.Add(action_publishobjects_delete)

        ' action [querytable].delete()
        Dim action_querytable_delete As IElementResolverAction
        action_querytable_delete = New action_querytable_delete(ResolverActionAttributes.None)
        _actions.Add(action_querytable_delete)

        ' action [range].delete()
        Dim action_range_delete As action_range_delete
        ' The variable uses the concrete class type, unlike the interface-typed blocks around it.
        ' This is the variable whose Add receives the Shift parameter before the action itself
        ' goes into _actions.
        action_range_delete = New action_range_delete(ResolverActionAttributes.None)
        ' parameter Shift as id
        Dim parameter_action_range_delete_1 As IElementResolverParameter
        ' Describes the Shift argument with ObjectType.Id as its type. Execute handles calls both
        ' with and without this argument, so a range delete does not always have to supply it.
        parameter_action_range_delete_1 = New ElementResolverParameter( _
            "Shift", ObjectType.Id, False)
        ' Only this action, the ServerViewableItems action and the ShapeNodes action get a
        ' parameter description. Every other registration adds its action bare.
        action_range_delete.Add(parameter_action_range_delete_1)
        _actions.Add(action_range_delete)

        ' action [recentfile].delete()
        Dim action_recentfile_delete As IElementResolverAction
        action_recentfile_delete = New action_recentfile_delete(ResolverActionAttributes.None)
        _actions.Add(action_recentfile_delete)

        ' action [scenario].delete()
        Dim action_scenario_delete As IElementResolverAction
        action_scenario_delete = New action_scenario_delete(ResolverActionAttributes.None)
        _actions.Add(action_scenario_delete)

        ' action [series].delete()
        Dim action_series_delete As IElementResolverAction
        action_series_delete = New action_series_delete(ResolverActionAttributes.None)
        _actions.Add(action_series_delete)

        ' action [serieslines].delete()
        Dim action_serieslines_delete As IElementResolverAction
        action_serieslines_delete = New action_serieslines_delete(ResolverActionAttributes.None)
        _actions.Add(action_serieslines_delete)

        ' action [serverviewableitems].delete()
        Dim action_serverviewableitems_delete As action_serverviewableitems_delete
        ' Also uses the concrete class type for the variable, so the Index parameter can be
        ' attached with Add before registration.
        action_serverviewableitems_delete = New action_serverviewableitems_delete(ResolverActionAttributes.None)
        ' parameter Index as id
        Dim parameter_action_serverviewableitems_delete_1 As IElementResolverParameter
        ' ServerViewableItems' Index is typed with ObjectType.Id, while the ShapeNodes Index below
        ' uses IntegerType.Id. Both Execute methods read the value through the same
        ' ParseAccessorParam call.
        parameter_action_serverviewableitems_delete_1 = New ElementResolverParameter( _
            "Index", ObjectType.Id, False)
        action_serverviewableitems_delete.Add(parameter_action_serverviewableitems_delete_1)
        _actions.Add(action_serverviewableitems_delete)

        ' action [shape].delete()
        Dim action_shape_delete As IElementResolverAction
        action_shape_delete = New action_shape_delete(ResolverActionAttributes.None)
        _actions.Add(action_shape_delete)

        ' action [shapenodes].delete()
        Dim action_shapenodes_delete As action_shapenodes_delete
        ' Concrete class type again, for the same Add call that attaches a parameter.
        action_shapenodes_delete = New action_shapenodes_delete(ResolverActionAttributes.None)
        ' parameter Index as integer
        Dim parameter_action_shapenodes_delete_1 As IElementResolverParameter
        ' IntegerType.Id marks this Index as a whole number. It is the only integer-typed
        ' parameter among the three declared in this method.
        parameter_action_shapenodes_delete_1 = New ElementResolverParameter( _
            "Index", IntegerType.Id, False)
        ' Attaches the description to this action only. Execute reads the matching value from
        ' accessor.param1.
        action_shapenodes_delete.Add(parameter_action_shapenodes_delete_1)
        _actions.Add(action_shapenodes_delete)

        ' action [shaperange].delete()
        Dim action_shaperange_delete As IElementResolverAction
        action_shaperange_delete = New action_shaperange_delete(ResolverActionAttributes.None)
        _actions.Add(action_shaperange_delete)

        ' action [sheets].delete()
        Dim action_sheets_delete As IElementResolverAction
        action_sheets_delete = New action_sheets_delete(ResolverActionAttributes.None)
        _actions.Add(action_sheets_delete)

        ' action [smarttag].delete()
        Dim action_smarttag_delete As IElementResolverAction
        action_smarttag_delete = New action_smarttag_delete(ResolverActionAttributes.None)
        _actions.Add(action_smarttag_delete)

        ' action [sortfield].delete()
        Dim action_sortfield_delete As IElementResolverAction
        action_sortfield_delete = New action_sortfield_delete(ResolverActionAttributes.None)
        _actions.Add(action_sortfield_delete)

        ' action [soundnote].delete()
        Dim action_soundnote_delete As IElementResolverAction
        action_soundnote_delete = New action_soundnote_delete(ResolverActionAttributes.None)
        _actions.Add(action_soundnote_delete)

        ' action [style].delete()
        Dim action_style_delete As IElementResolverAction
        action_style_delete = New action_style_delete(ResolverActionAttributes.None)
        _actions.Add(action_style_delete)

        ' action [tablestyle].delete()
        Dim action_tablestyle_delete As IElementResolverAction
        action_tablestyle_delete = New action_tablestyle_delete(ResolverActionAttributes.None)
        _actions.Add(action_tablestyle_delete)

        ' action [ticklabels].delete()
        Dim action_ticklabels_delete As IElementResolverAction
        action_ticklabels_delete = New action_ticklabels_delete(ResolverActionAttributes.None)
        _actions.Add(action_ticklabels_delete)

        ' action [top10].delete()
        Dim action_top10_delete As IElementResolverAction
        action_top10_delete = New action_top10_delete(ResolverActionAttributes.None)
        _actions.Add(action_top10_delete)

        ' action [trendline].delete()
        Dim action_trendline_delete As IElementResolverAction
        action_trendline_delete = New action_trendline_delete(ResolverActionAttributes.None)
        _actions.Add(action_trendline_delete)

        ' action [uniquevalues].delete()
        Dim action_uniquevalues_delete As IElementResolverAction
        action_uniquevalues_delete = New action_uniquevalues_delete(ResolverActionAttributes.None)
        _actions.Add(action_uniquevalues_delete)

        ' action [upbars].delete()
        Dim action_upbars_delete As IElementResolverAction
        action_upbars_delete = New action_upbars_delete(ResolverActionAttributes.None)
        _actions.Add(action_upbars_delete)

        ' action [useraccess].delete()
        Dim action_useraccess_delete As IElementResolverAction
        action_useraccess_delete = New action_useraccess_delete(ResolverActionAttributes.None)
        _actions.Add(action_useraccess_delete)

        ' action [validation].delete()
        Dim action_validation_delete As IElementResolverAction
        action_validation_delete = New action_validation_delete(ResolverActionAttributes.None)
        _actions.Add(action_validation_delete)

        ' action [vpagebreak].delete()
        Dim action_vpagebreak_delete As IElementResolverAction
        action_vpagebreak_delete = New action_vpagebreak_delete(ResolverActionAttributes.None)
        _actions.Add(action_vpagebreak_delete)

        ' action [watch].delete()
        Dim action_watch_delete As IElementResolverAction
        action_watch_delete = New action_watch_delete(ResolverActionAttributes.None)
        _actions.Add(action_watch_delete)

        ' action [watches].delete()
        Dim action_watches_delete As IElementResolverAction
        action_watches_delete = New action_watches_delete(ResolverActionAttributes.None)
        _actions.Add(action_watches_delete)

        ' action [workbookconnection].delete()
        Dim action_workbookconnection_delete As IElementResolverAction
        action_workbookconnection_delete = New action_workbookconnection_delete(ResolverActionAttributes.None)
        _actions.Add(action_workbookconnection_delete)

        ' action [worksheet].delete()
        Dim action_worksheet_delete As IElementResolverAction
        action_worksheet_delete = New action_worksheet_delete(ResolverActionAttributes.None)
        _actions.Add(action_worksheet_delete)

        ' action [worksheets].delete()
        Dim action_worksheets_delete As IElementResolverAction
        action_worksheets_delete = New action_worksheets_delete(ResolverActionAttributes.None)
        _actions.Add(action_worksheets_delete)

        ' action [xmlmap].delete()
        Dim action_xmlmap_delete As IElementResolverAction
        action_xmlmap_delete = New action_xmlmap_delete(ResolverActionAttributes.None)
        ' The last registration; xmlmap closes the alphabetical run that started with
        ' aboveaverage.
        _actions.Add(action_xmlmap_delete)
    End Sub

    ' action [aboveaverage].delete()
    Public Class action_aboveaverage_delete
        Inherits ElementResolverAction

        ''' <summary>
        ''' Only the attributes vary per instance. The key, the subject type and the result type are
        ''' fixed in the base call.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Pairs the key "aboveaverage" with ExcelAboveAverageType.Id, which is the same id
            ' CanHandle tests. It also passes EmptyType.Id, matching the empty result Execute
            ' stores.
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only when the element before delete() resolved to ExcelAboveAverageType. It
            ' reads accessor.prev.result directly, so a missing previous element ends in a null
            ' reference instead of False.
            If (accessor.prev.result.TypeId = ExcelAboveAverageType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Execute does not recheck the type; it relies on prev.result holding an object CanHandle
        ''' would accept. The steps are: fetch the object, delete it, store the empty result, mark
        ''' the accessor resolved, return the result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' A late-bound call, because obj is typed Object. Any return value is dropped. An
            ' exception here leaves accessor.resolved untouched, since resolved is set only
            ' afterwards.
            obj.Delete()
            accessor.result = EmptyType.Result()
            ' Set only after the result is stored. When this method sets resolved to True, the
            ' matching result is already in place.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [alloweditrange].delete()
    Public Class action_alloweditrange_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same shape as the above-average action, keyed "alloweditrange". It uses
            ' ExcelAllowEditRangeType.Id as the subject and EmptyType.Id as the result.
            MyBase.New("alloweditrange", attributes, ExcelAllowEditRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An exact match on the previous result's type id. No related or collection type id is
            ' accepted here.
            If (accessor.prev.result.TypeId = ExcelAllowEditRangeType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Whatever Delete returns is not kept. The script sees only the empty result stored on
            ' the next line.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [axis].delete()
    Public Class action_axis_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type here is ObjectType.Id. This matches Execute, which keeps what Delete
            ' returns instead of discarding it.
            MyBase.New("axis", attributes, ExcelAxisType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Serves only values whose type id equals ExcelAxisType.Id. Any other id makes
            ' CanHandle return False.
            If (accessor.prev.result.TypeId = ExcelAxisType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Written without parentheses, this is still a late-bound call with no arguments. Its
            ' value is captured in ret rather than dropped.
            ret = obj.Delete

            ' Wraps ret through ObjectType.Result, so the value Delete produced becomes the
            ' accessor's result for the script.
            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [axistitle].delete()
    Public Class action_axistitle_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "axistitle"; the ObjectType.Id result matches the value-keeping Execute below.
            MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only the axis-title type id. An axis object, served by the previous action,
            ' does not pass this test.
            If (accessor.prev.result.TypeId = ExcelAxisTitleType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' The value of the late-bound Delete is kept and wrapped by ObjectType.Result on the
            ' following line.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [calculatedmember].delete()
    Public Class action_calculatedmember_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "calculatedmember" with EmptyType.Id as the result, because Execute discards
            ' Delete's value.
            MyBase.New("calculatedmember", attributes, ExcelCalculatedMemberType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelCalculatedMemberType.Id; every other type id gives False.
            If (accessor.prev.result.TypeId = ExcelCalculatedMemberType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Called as a statement, so any return value is dropped. An exception from Delete
            ' escapes before result or resolved change.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [characters].delete()
    Public Class action_characters_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "characters" with ObjectType.Id, matching an Execute that passes Delete's
            ' value on.
            MyBase.New("characters", attributes, ExcelCharactersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed as ExcelCharactersType.
            If (accessor.prev.result.TypeId = ExcelCharactersType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Keeps the late-bound return value so it can be wrapped as the script-visible result.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [chart].delete()
    Public Class action_chart_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "chart" with an empty result type. The plural charts collection has its own
            ' action further down.
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A single chart's type id is required. A charts collection's id does not match here.
            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' The return value is discarded; only the EmptyType result reaches the accessor.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [chartobject].delete()
    Public Class action_chartobject_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "chartobject"; ObjectType.Id as the result because Execute keeps Delete's
            ' value.
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Tests the single chart-object id. The ChartObjects collection is matched by the next
            ' action instead.
            If (accessor.prev.result.TypeId = ExcelChartObjectType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' The late-bound value goes into ret, to be wrapped by ObjectType.Result.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [chartobjects].delete()
    Public Class action_chartobjects_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "chartobjects" with an ObjectType result. The collection form gets its own
            ' class separate from the single chart object.
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A single chart object's id does not pass here, and this collection id does not pass
            ' the chart-object action above.
            If (accessor.prev.result.TypeId = ExcelChartObjectsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Deleting through the collection object keeps the call's value, just as the
            ' single-object action does.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [charts].delete()
    Public Class action_charts_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "charts" with EmptyType.Id. Unlike chartobjects, this collection's Delete
            ' value is not kept.
            MyBase.New("charts", attributes, ExcelChartsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only ExcelChartsType values; a lone chart falls to the chart action.
            If (accessor.prev.result.TypeId = ExcelChartsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Return value dropped; the accessor gets the empty result next.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [charttitle].delete()
    Public Class action_charttitle_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "charttitle"; its Execute keeps the Delete value, hence ObjectType.Id.
            MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact id comparison against ExcelChartTitleType.Id.
            If (accessor.prev.result.TypeId = ExcelChartTitleType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Kept in ret and wrapped; nothing inspects the value before it is stored.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [colorscale].delete()
    Public Class action_colorscale_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "colorscale" with an empty result type, matching the discard in Execute.
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only when the preceding element resolved to a color-scale object.
            If (accessor.prev.result.TypeId = ExcelColorScaleType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Statement call; an exception propagates and leaves accessor.resolved as it was.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [colorstop].delete()
    Public Class action_colorstop_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "colorstop" with EmptyType.Id as the result.
            MyBase.New("colorstop", attributes, ExcelColorStopType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only the color-stop type id, not the color-scale id above.
            If (accessor.prev.result.TypeId = ExcelColorStopType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Any value Delete returns is ignored.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [comment].delete()
    Public Class action_comment_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "comment"; the result type is empty because the Delete value is not stored.
            MyBase.New("comment", attributes, ExcelCommentType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts a previous result only when its TypeId is ExcelCommentType.Id.
            If (accessor.prev.result.TypeId = ExcelCommentType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' The late-bound call runs on whatever object the previous element wrapped.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [cubefield].delete()
    Public Class action_cubefield_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "cubefield" with EmptyType.Id.
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on the cube-field type id; everything else is declined.
            If (accessor.prev.result.TypeId = ExcelCubeFieldType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Delete's value, if there is one, is discarded.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [customproperty].delete()
    Public Class action_customproperty_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "customproperty" with an empty result type.
            MyBase.New("customproperty", attributes, ExcelCustomPropertyType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only custom-property values pass this check.
            If (accessor.prev.result.TypeId = ExcelCustomPropertyType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' A statement call; the next line replaces accessor.result with the empty result
            ' regardless of what Delete returned.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [customview].delete()
    Public Class action_customview_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "customview"; EmptyType.Id matches the discard below.
            MyBase.New("customview", attributes, ExcelCustomViewType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only ExcelCustomViewType as the previous result type.
            If (accessor.prev.result.TypeId = ExcelCustomViewType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Late-bound; an exception here stops Execute before result and resolved are written.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [databar].delete()
    Public Class action_databar_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "databar" with EmptyType.Id as the result.
            MyBase.New("databar", attributes, ExcelDatabarType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Declines anything but the data-bar type id.
            If (accessor.prev.result.TypeId = ExcelDatabarType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Return value dropped.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [datalabel].delete()
    Public Class action_datalabel_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "datalabel"; ObjectType.Id because Execute wraps Delete's value.
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Single data label only; the DataLabels collection is served by the next class.
            If (accessor.prev.result.TypeId = ExcelDataLabelType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' The value of the call is stored in ret for wrapping.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [datalabels].delete()
    Public Class action_datalabels_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "datalabels" with an ObjectType result, like the single-label action.
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches the collection type id only.
            If (accessor.prev.result.TypeId = ExcelDataLabelsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Kept and wrapped in the same way as for a single data label.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [datatable].delete()
    Public Class action_datatable_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "datatable" with an empty result type.
            MyBase.New("datatable", attributes, ExcelDataTableType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the data-table type id is accepted.
            If (accessor.prev.result.TypeId = ExcelDataTableType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Discards the return value; the accessor gets EmptyType's result.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [displayunitlabel].delete()
    Public Class action_displayunitlabel_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "displayunitlabel"; ObjectType.Id matches the value-keeping Execute.
            MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact comparison against ExcelDisplayUnitLabelType.Id.
            If (accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Delete's value flows into ret unchanged.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [downbars].delete()
    Public Class action_downbars_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "downbars" with ObjectType.Id as the result.
            MyBase.New("downbars", attributes, ExcelDownBarsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts down-bars only; up-bars have a separate action with its own id.
            If (accessor.prev.result.TypeId = ExcelDownBarsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Captures the late-bound value for ObjectType.Result.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [droplines].delete()
    Public Class action_droplines_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "droplines" with an ObjectType result.
            MyBase.New("droplines", attributes, ExcelDropLinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelDropLinesType.
            If (accessor.prev.result.TypeId = ExcelDropLinesType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' The returned value is kept rather than dropped.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [errorbars].delete()
    Public Class action_errorbars_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "errorbars"; ObjectType.Id as the result.
            MyBase.New("errorbars", attributes, ExcelErrorBarsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only the error-bars type id.
            If (accessor.prev.result.TypeId = ExcelErrorBarsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Stored in ret and wrapped on the next line.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [formatcondition].delete()
    Public Class action_formatcondition_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "formatcondition" with EmptyType.Id.
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Single format condition only; the FormatConditions collection is handled by the next
            ' class.
            If (accessor.prev.result.TypeId = ExcelFormatConditionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Value discarded; an exception propagates unchanged.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [formatconditions].delete()
    Public Class action_formatconditions_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "formatconditions" with EmptyType.Id, like the single-condition action.
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The collection id is required. A single condition's id is declined here.
            If (accessor.prev.result.TypeId = ExcelFormatConditionsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Deletes through the collection object with no arguments and drops any return value.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [gridlines].delete()
    Public Class action_gridlines_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "gridlines"; ObjectType.Id because the Delete value is kept.
            MyBase.New("gridlines", attributes, ExcelGridlinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only ExcelGridlinesType values.
            If (accessor.prev.result.TypeId = ExcelGridlinesType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' The late-bound result goes into ret.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [hilolines].delete()
    Public Class action_hilolines_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "hilolines" with an ObjectType result.
            MyBase.New("hilolines", attributes, ExcelHiLoLinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact match against the high-low lines type id.
            If (accessor.prev.result.TypeId = ExcelHiLoLinesType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Kept for wrapping by ObjectType.Result.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [hpagebreak].delete()
    Public Class action_hpagebreak_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "hpagebreak" with EmptyType.Id. The vertical counterpart has its own action
            ' near the end.
            MyBase.New("hpagebreak", attributes, ExcelHPageBreakType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Horizontal page-break id only; a vertical page break does not match.
            If (accessor.prev.result.TypeId = ExcelHPageBreakType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Any return value is ignored.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [hyperlink].delete()
    Public Class action_hyperlink_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "hyperlink" with an empty result type.
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A single hyperlink's id; the Hyperlinks collection falls to the next action.
            If (accessor.prev.result.TypeId = ExcelHyperlinkType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Statement call with no arguments; the result written next is always EmptyType's.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [hyperlinks].delete()
    Public Class action_hyperlinks_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "hyperlinks" with EmptyType.Id.
            MyBase.New("hyperlinks", attributes, ExcelHyperlinksType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the collection type id is accepted.
            If (accessor.prev.result.TypeId = ExcelHyperlinksType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Deletes through the collection and discards the call's value.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [iconsetcondition].delete()
    Public Class action_iconsetcondition_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "iconsetcondition" with EmptyType.Id.
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches the icon-set condition id only.
            If (accessor.prev.result.TypeId = ExcelIconSetConditionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Return value dropped; exceptions are not caught.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [leaderlines].delete()
    Public Class action_leaderlines_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "leaderlines" with an empty result type. Unlike the other chart line objects
            ' here, its Delete value is discarded.
            MyBase.New("leaderlines", attributes, ExcelLeaderLinesType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelLeaderLinesType.
            If (accessor.prev.result.TypeId = ExcelLeaderLinesType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' The statement form drops whatever the late-bound call returns.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [legend].delete()
    Public Class action_legend_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "legend"; ObjectType.Id as the result.
            MyBase.New("legend", attributes, ExcelLegendType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A legend only; legend entries and legend keys have their own actions below.
            If (accessor.prev.result.TypeId = ExcelLegendType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Captured in ret so it can become the script-visible result.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [legendentry].delete()
    Public Class action_legendentry_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "legendentry" with an ObjectType result.
            MyBase.New("legendentry", attributes, ExcelLegendEntryType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on ExcelLegendEntryType.Id.
            If (accessor.prev.result.TypeId = ExcelLegendEntryType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' The Delete value is kept and wrapped.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [legendkey].delete()
    Public Class action_legendkey_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "legendkey" with ObjectType.Id.
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts legend keys only, distinct from legends and legend entries.
            If (accessor.prev.result.TypeId = ExcelLegendKeyType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Stored in ret for ObjectType.Result.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [listcolumn].delete()
    Public Class action_listcolumn_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "listcolumn" with EmptyType.Id.
            MyBase.New("listcolumn", attributes, ExcelListColumnType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the list-column type id passes.
            If (accessor.prev.result.TypeId = ExcelListColumnType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' The return value is not kept.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [listobject].delete()
    Public Class action_listobject_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "listobject" with an empty result type.
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches ExcelListObjectType only; list rows and list columns are separate.
            If (accessor.prev.result.TypeId = ExcelListObjectType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Any value from Delete is dropped before the empty result is stored.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [listrow].delete()
    Public Class action_listrow_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "listrow" with EmptyType.Id.
            MyBase.New("listrow", attributes, ExcelListRowType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact comparison against the list-row type id.
            If (accessor.prev.result.TypeId = ExcelListRowType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Statement call; nothing from it reaches accessor.result.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [name].delete()
    Public Class action_name_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "name" with an empty result type.
            MyBase.New("name", attributes, ExcelNameType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only when the previous result's TypeId is ExcelNameType.Id.
            If (accessor.prev.result.TypeId = ExcelNameType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Late-bound Delete with no arguments; its value is discarded.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [oleobject].delete()
    Public Class action_oleobject_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "oleobject"; ObjectType.Id because Execute keeps the Delete value.
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Single OLE object only; the collection has its own action next.
            If (accessor.prev.result.TypeId = ExcelOLEObjectType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' The call's value goes into ret.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [oleobjects].delete()
    Public Class action_oleobjects_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "oleobjects" with ObjectType.Id, like the single OLE object.
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The collection id is required here.
            If (accessor.prev.result.TypeId = ExcelOLEObjectsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Kept and wrapped exactly as for one OLE object.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [parameters].delete()
    Public Class action_parameters_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "parameters" with EmptyType.Id.
            MyBase.New("parameters", attributes, ExcelParametersType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only ExcelParametersType.
            If (accessor.prev.result.TypeId = ExcelParametersType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Return value ignored.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [phonetics].delete()
    Public Class action_phonetics_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "phonetics" with an empty result type.
            MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only the phonetics type id.
            If (accessor.prev.result.TypeId = ExcelPhoneticsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Any returned value is discarded; an exception leaves the accessor unresolved by this
            ' method.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [pivotfield].delete()
    Public Class action_pivotfield_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "pivotfield" with EmptyType.Id.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Pivot fields only; pivot filters, formulas and items each have their own action.
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Statement call with no arguments.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [pivotfilter].delete()
    Public Class action_pivotfilter_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "pivotfilter" with EmptyType.Id.
            MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on ExcelPivotFilterType.Id.
            If (accessor.prev.result.TypeId = ExcelPivotFilterType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' The value is dropped before the empty result is written.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [pivotformula].delete()
    Public Class action_pivotformula_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "pivotformula" with an empty result type.
            MyBase.New("pivotformula", attributes, ExcelPivotFormulaType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only pivot-formula values pass.
            If (accessor.prev.result.TypeId = ExcelPivotFormulaType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Return value not kept.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [pivotitem].delete()
    Public Class action_pivotitem_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "pivotitem" with EmptyType.Id.
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelPivotItemType.
            If (accessor.prev.result.TypeId = ExcelPivotItemType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Discards whatever the late-bound call returns.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [point].delete()
    Public Class action_point_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "point"; ObjectType.Id as the result.
            MyBase.New("point", attributes, ExcelPointType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches the point type id only.
            If (accessor.prev.result.TypeId = ExcelPointType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' The late-bound value is kept for wrapping.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [publishobject].delete()
    Public Class action_publishobject_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "publishobject" with EmptyType.Id.
            MyBase.New("publishobject", attributes, ExcelPublishObjectType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Single publish object; the collection form is the next action.
            If (accessor.prev.result.TypeId = ExcelPublishObjectType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Any return value is dropped.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [publishobjects].delete()
    Public Class action_publishobjects_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "publishobjects" with EmptyType.Id.
            MyBase.New("publishobjects", attributes, ExcelPublishObjectsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The collection id is required.
            If (accessor.prev.result.TypeId = ExcelPublishObjectsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Deletes through the collection with no arguments and keeps nothing.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [querytable].delete()
    Public Class action_querytable_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "querytable" with an empty result type.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on ExcelQueryTableType.Id.
            If (accessor.prev.result.TypeId = ExcelQueryTableType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Statement call; exceptions propagate unchanged.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [range].delete()
    Public Class action_range_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "range" with ObjectType.Id. Both argument forms in Execute wrap the Delete
            ' value.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only range values pass. The check ignores how many arguments the call carries;
            ' Execute looks at that.
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Chooses between two call forms by argument count. With no arguments Delete is called
        ''' bare, and with one argument the parsed value is passed through. For example, a range
        ''' delete with one argument makes Has0Params False and Has1Params True, so the second
        ''' branch parses param1 and calls Delete with it. If neither test is true, no branch runs,
        ''' resolved stays as it was and the existing accessor.result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Tested first, so a call with no arguments never touches param1.
            If (accessor.Has0Params) Then
                Dim obj As Object
                obj = accessor.prev.result.Obj
                Dim ret As Object
                ' Bare late-bound Delete. Its value, if any, is kept and wrapped on the next line.
                ret = obj.Delete

                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj As Object
                obj = accessor.prev.result.Obj

                Dim val1 As Object
                ' Turns the raw accessor argument into the value handed to Delete. The conversion
                ' itself happens in ScriptUtils, not here.
                val1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                Dim ret As Object
                ' Passes the single parsed value positionally, as the first argument of the
                ' late-bound Delete.
                ret = obj.Delete(val1)

                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            End If

            ' Shared exit for both branches. It returns whatever accessor.result now holds.
            Return accessor.result
        End Function

    End Class

    ' action [recentfile].delete()
    Public Class action_recentfile_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "recentfile" with EmptyType.Id.
            MyBase.New("recentfile", attributes, ExcelRecentFileType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only the recent-file type id.
            If (accessor.prev.result.TypeId = ExcelRecentFileType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Return value dropped.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [scenario].delete()
    Public Class action_scenario_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "scenario"; ObjectType.Id because the Delete value is kept.
            MyBase.New("scenario", attributes, ExcelScenarioType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches ExcelScenarioType only.
            If (accessor.prev.result.TypeId = ExcelScenarioType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Captured in ret for ObjectType.Result.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [series].delete()
    Public Class action_series_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "series" with an ObjectType result. Series lines have their own action next.
            MyBase.New("series", attributes, ExcelSeriesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for the series type id.
            If (accessor.prev.result.TypeId = ExcelSeriesType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' The late-bound value is kept.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [serieslines].delete()
    Public Class action_serieslines_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "serieslines" with ObjectType.Id.
            MyBase.New("serieslines", attributes, ExcelSeriesLinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on ExcelSeriesLinesType.Id.
            If (accessor.prev.result.TypeId = ExcelSeriesLinesType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Stored in ret and wrapped on the next line.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [serverviewableitems].delete()
    Public Class action_serverviewableitems_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "serverviewableitems" with EmptyType.Id. The registration in
            ' InitializeMetadata attaches an Index parameter to it.
            MyBase.New("serverviewableitems", attributes, ExcelServerViewableItemsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the server-viewable-items type id passes. The argument count is not checked
            ' here.
            If (accessor.prev.result.TypeId = ExcelServerViewableItemsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Unlike the range action, this one has a single call form. It always reads param1 and
        ''' passes it to Delete, with no Has0Params or Has1Params test, so what a call without an
        ''' argument does depends on param1 and ParseAccessorParam.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj

            Dim index As Object
            ' Converts the raw Index argument with the same helper the range action uses.
            index = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' Late-bound Delete with the parsed index. Any return value is dropped and the empty
            ' result is stored next.
            obj.Delete(index)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [shape].delete()
    Public Class action_shape_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "shape" with EmptyType.Id. Shape ranges and shape nodes are separate actions.
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Single shapes only.
            If (accessor.prev.result.TypeId = ExcelShapeType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Statement call with no arguments; the value is ignored.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [shapenodes].delete()
    Public Class action_shapenodes_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "shapenodes" with EmptyType.Id. Its Index parameter is declared with
            ' IntegerType.Id in InitializeMetadata.
            MyBase.New("shapenodes", attributes, ExcelShapeNodesType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches the shape-nodes collection id only.
            If (accessor.prev.result.TypeId = ExcelShapeNodesType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Like the server-viewable-items action, it always reads param1 without checking the
        ''' argument count. The integer typing of Index is declared in the parameter description,
        ''' not enforced here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj

            Dim index As Object
            ' Parsed through ScriptUtils in the same way as the object-typed Index and Shift
            ' arguments.
            index = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' Passes the index positionally to the late-bound Delete and discards its value.
            obj.Delete(index)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [shaperange].delete()
    Public Class action_shaperange_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "shaperange" with EmptyType.Id.
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The shape-range id is required; a single shape's id is declined.
            If (accessor.prev.result.TypeId = ExcelShapeRangeType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Delete with no arguments; nothing is kept.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [sheets].delete()
    Public Class action_sheets_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "sheets" with an empty result type.
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches the Sheets collection id, separate from the Worksheets collection near the
            ' end.
            If (accessor.prev.result.TypeId = ExcelSheetsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Deletes through the collection object and drops the value.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [smarttag].delete()
    Public Class action_smarttag_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "smarttag" with EmptyType.Id.
            MyBase.New("smarttag", attributes, ExcelSmartTagType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact comparison against ExcelSmartTagType.Id.
            If (accessor.prev.result.TypeId = ExcelSmartTagType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Return value ignored.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [sortfield].delete()
    Public Class action_sortfield_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "sortfield" with EmptyType.Id.
            MyBase.New("sortfield", attributes, ExcelSortFieldType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only sort-field values pass.
            If (accessor.prev.result.TypeId = ExcelSortFieldType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Statement call; exceptions propagate before resolved is set.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [soundnote].delete()
    Public Class action_soundnote_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "soundnote"; ObjectType.Id because Execute keeps the Delete value.
            MyBase.New("soundnote", attributes, ExcelSoundNoteType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelSoundNoteType.
            If (accessor.prev.result.TypeId = ExcelSoundNoteType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' The late-bound value is kept for wrapping.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [style].delete()
    Public Class action_style_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "style" with an ObjectType result. Table styles use a separate action that
            ' discards the value.
            MyBase.New("style", attributes, ExcelStyleType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A cell style's id is required; a table style does not match.
            If (accessor.prev.result.TypeId = ExcelStyleType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Stored in ret and wrapped as the result.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [tablestyle].delete()
    Public Class action_tablestyle_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "tablestyle" with EmptyType.Id, unlike the value-keeping style action.
            MyBase.New("tablestyle", attributes, ExcelTableStyleType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only table-style values pass.
            If (accessor.prev.result.TypeId = ExcelTableStyleType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Any return value is discarded.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [ticklabels].delete()
    Public Class action_ticklabels_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "ticklabels" with ObjectType.Id.
            MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on the tick-labels type id.
            If (accessor.prev.result.TypeId = ExcelTickLabelsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' The call's value is kept in ret.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [top10].delete()
    Public Class action_top10_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "top10" with EmptyType.Id.
            MyBase.New("top10", attributes, ExcelTop10Type.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only ExcelTop10Type.
            If (accessor.prev.result.TypeId = ExcelTop10Type.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Statement call; its value is dropped.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [trendline].delete()
    Public Class action_trendline_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "trendline" with an ObjectType result.
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Trendline id only.
            If (accessor.prev.result.TypeId = ExcelTrendlineType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' The late-bound value flows into ret for ObjectType.Result.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [uniquevalues].delete()
    Public Class action_uniquevalues_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "uniquevalues" with EmptyType.Id.
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for the unique-values type id.
            If (accessor.prev.result.TypeId = ExcelUniqueValuesType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Return value ignored.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [upbars].delete()
    Public Class action_upbars_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "upbars" with ObjectType.Id, matching its down-bars counterpart.
            MyBase.New("upbars", attributes, ExcelUpBarsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Up-bars only; down-bars match the earlier action.
            If (accessor.prev.result.TypeId = ExcelUpBarsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            Dim ret As Object
            ' Kept in ret and wrapped.
            ret = obj.Delete

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [useraccess].delete()
    Public Class action_useraccess_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "useraccess" with EmptyType.Id.
            MyBase.New("useraccess", attributes, ExcelUserAccessType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact comparison against ExcelUserAccessType.Id.
            If (accessor.prev.result.TypeId = ExcelUserAccessType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Delete with no arguments; the value is not kept.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [validation].delete()
    Public Class action_validation_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "validation" with an empty result type.
            MyBase.New("validation", attributes, ExcelValidationType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only validation objects pass.
            If (accessor.prev.result.TypeId = ExcelValidationType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Statement call; an exception stops Execute before the accessor is updated.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [vpagebreak].delete()
    Public Class action_vpagebreak_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "vpagebreak" with EmptyType.Id, the vertical counterpart of hpagebreak.
            MyBase.New("vpagebreak", attributes, ExcelVPageBreakType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Vertical page breaks only.
            If (accessor.prev.result.TypeId = ExcelVPageBreakType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Return value dropped.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [watch].delete()
    Public Class action_watch_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "watch" with EmptyType.Id. The Watches collection has its own action next.
            MyBase.New("watch", attributes, ExcelWatchType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A single watch's id is required.
            If (accessor.prev.result.TypeId = ExcelWatchType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Discards whatever Delete returns.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [watches].delete()
    Public Class action_watches_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "watches" with an empty result type.
            MyBase.New("watches", attributes, ExcelWatchesType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches the collection id only; a single watch is declined.
            If (accessor.prev.result.TypeId = ExcelWatchesType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Deletes through the collection and keeps nothing.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [workbookconnection].delete()
    Public Class action_workbookconnection_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "workbookconnection" with EmptyType.Id.
            MyBase.New("workbookconnection", attributes, ExcelWorkbookConnectionType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only the workbook-connection type id.
            If (accessor.prev.result.TypeId = ExcelWorkbookConnectionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Statement call with no arguments.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [worksheet].delete()
    Public Class action_worksheet_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "worksheet" with EmptyType.Id.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A single worksheet's id; the Worksheets collection is matched by the next action.
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Any value from Delete is dropped before the empty result is stored.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [worksheets].delete()
    Public Class action_worksheets_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "worksheets" with EmptyType.Id, alongside the separate Sheets collection
            ' action.
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The Worksheets collection id is required; a lone worksheet or a Sheets collection
            ' does not match.
            If (accessor.prev.result.TypeId = ExcelWorksheetsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Deletes through the collection object and discards the value.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' action [xmlmap].delete()
    Public Class action_xmlmap_delete
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed "xmlmap" with EmptyType.Id. It is the last of the registered actions.
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on ExcelXmlMapType.Id; every other type id gives False.
            If (accessor.prev.result.TypeId = ExcelXmlMapType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            obj = accessor.prev.result.Obj
            ' Late-bound Delete with no arguments. Its value is ignored and the empty result
            ' follows.
            obj.Delete()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
