Imports cyrevan.script.common

Partial Public Class CreatorResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action per spreadsheet element kind into _actions, each a new instance of a
    ''' creator class nested in CreatorResolver. This method neither clears _actions nor checks for
    ''' an entry already present, so a second call would append a second full set.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Every action is built with ResolverActionAttributes.None. An entry that needs a
        ' different attribute value must pass it here, because nothing later in this method
        ' changes it.
        Dim n_aboveaverage_creator As New CreatorResolver.action_aboveaverage_creator(ResolverActionAttributes.None)
        ' Each local holds its action only until this Add, so the list is the one place this
        ' method leaves a reference. The name n_<element>_creator mirrors the nested class name,
        ' which keeps each local paired with its Add.
        _actions.Add(n_aboveaverage_creator)

        ' Entries run in alphabetical order of element name. Adding new ones in that order makes a
        ' skipped or doubled element easy to find when comparing against the nested classes.
        Dim n_action_creator As New CreatorResolver.action_action_creator(ResolverActionAttributes.None)
        ' A name that is a prefix of a longer one sorts first throughout this list. Here action
        ' comes before actions, and aboveaverage precedes both because "b" comes before "c" at the
        ' second letter.
        _actions.Add(n_action_creator)

        ' The plural actions gets its own nested class and its own instance. No single
        ' action_action_creator object is shared between the two element kinds.
        Dim n_actions_creator As New CreatorResolver.action_actions_creator(ResolverActionAttributes.None)
        _actions.Add(n_actions_creator)

        ' Ordering compares letter by letter from the left, and name length carries no weight. So
        ' addin follows actions because "c" comes before "d" at the second letter.
        Dim n_addin_creator As New CreatorResolver.action_addin_creator(ResolverActionAttributes.None)
        ' Copying only this Add line would put the same n_addin_creator object into _actions
        ' twice. Copying the whole Dim line instead fails to compile, because a local with that
        ' name is already declared in this method.
        _actions.Add(n_addin_creator)

        ' Single-element and collection kinds are separate actions, as with addin and addins.
        ' Removing one leaves the other registered.
        Dim n_addins_creator As New CreatorResolver.action_addins_creator(ResolverActionAttributes.None)
        ' Addins sits directly after addin because addin is a prefix of it. The singular and
        ' plural kinds are adjacent here, but that does not hold for every pair in this list.
        _actions.Add(n_addins_creator)

        ' Adjustments follows addins at the third letter, where "d" comes before "j".
        Dim n_adjustments_creator As New CreatorResolver.action_adjustments_creator(ResolverActionAttributes.None)
        _actions.Add(n_adjustments_creator)

        ' The constructor receives nothing from this method except the attribute value. No other
        ' resolver state is handed to the new instance at this point.
        Dim n_application_creator As New CreatorResolver.action_application_creator(ResolverActionAttributes.None)
        _actions.Add(n_application_creator)

        ' Areas follows application at the second letter, where "p" comes before "r".
        Dim n_areas_creator As New CreatorResolver.action_areas_creator(ResolverActionAttributes.None)
        _actions.Add(n_areas_creator)

        ' Any exception from a constructor leaves this method at once. Entries added before it
        ' stay in _actions and none after it are added, so _actions would hold only the leading
        ' part of this list.
        Dim n_autocorrect_creator As New CreatorResolver.action_autocorrect_creator(ResolverActionAttributes.None)
        _actions.Add(n_autocorrect_creator)

        ' Autocorrect, autofilter and autorecover share the prefix "auto" and are ordered by the
        ' next letter: c, f, r.
        Dim n_autofilter_creator As New CreatorResolver.action_autofilter_creator(ResolverActionAttributes.None)
        _actions.Add(n_autofilter_creator)

        Dim n_autorecover_creator As New CreatorResolver.action_autorecover_creator(ResolverActionAttributes.None)
        _actions.Add(n_autorecover_creator)

        ' Axes precedes axis because at the fourth letter "e" comes before "i". Axistitle then
        ' follows axis, of which it is an extension.
        Dim n_axes_creator As New CreatorResolver.action_axes_creator(ResolverActionAttributes.None)
        _actions.Add(n_axes_creator)

        Dim n_axis_creator As New CreatorResolver.action_axis_creator(ResolverActionAttributes.None)
        ' The qualifier CreatorResolver. on each nested class name is written in full on every
        ' line. Renaming the class therefore means editing every construction here, or the file no
        ' longer compiles.
        _actions.Add(n_axis_creator)

        ' Axistitle, not axes, is the last axis kind before border.
        Dim n_axistitle_creator As New CreatorResolver.action_axistitle_creator(ResolverActionAttributes.None)
        _actions.Add(n_axistitle_creator)

        Dim n_border_creator As New CreatorResolver.action_border_creator(ResolverActionAttributes.None)
        ' Border and borders are adjacent because border is a prefix of borders.
        _actions.Add(n_border_creator)

        Dim n_borders_creator As New CreatorResolver.action_borders_creator(ResolverActionAttributes.None)
        _actions.Add(n_borders_creator)

        ' Calculatedfields comes before calculateditems: after the shared "calculated", "f" comes
        ' before "i".
        Dim n_calculatedfields_creator As New CreatorResolver.action_calculatedfields_creator(ResolverActionAttributes.None)
        _actions.Add(n_calculatedfields_creator)

        Dim n_calculateditems_creator As New CreatorResolver.action_calculateditems_creator(ResolverActionAttributes.None)
        _actions.Add(n_calculateditems_creator)

        ' Calculatedmember and calculatedmembers follow calculateditems because "i" comes before
        ' "m".
        Dim n_calculatedmember_creator As New CreatorResolver.action_calculatedmember_creator(ResolverActionAttributes.None)
        _actions.Add(n_calculatedmember_creator)

        Dim n_calculatedmembers_creator As New CreatorResolver.action_calculatedmembers_creator(ResolverActionAttributes.None)
        _actions.Add(n_calculatedmembers_creator)

        ' Calloutformat follows every calculated kind: the names split at the fourth letter, "c"
        ' against "l".
        Dim n_calloutformat_creator As New CreatorResolver.action_calloutformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_calloutformat_creator)

        ' Cellformat sits between calloutformat and characters at the second letter: "a", then
        ' "e", then "h".
        Dim n_cellformat_creator As New CreatorResolver.action_cellformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_cellformat_creator)

        ' Characters precedes chart because after "char", "a" comes before "t". That is why it is
        ' not part of the chart run that follows.
        Dim n_characters_creator As New CreatorResolver.action_characters_creator(ResolverActionAttributes.None)
        _actions.Add(n_characters_creator)

        ' Chart-related kinds span several names (chart, chartarea, chartformat, chartgroup(s),
        ' chartobject(s), charts, charttitle, chartview). Each is its own action, and none is
        ' reached through another.
        Dim n_chart_creator As New CreatorResolver.action_chart_creator(ResolverActionAttributes.None)
        _actions.Add(n_chart_creator)

        ' Chartarea follows chart because chart is its prefix. A new chart kind such as one
        ' starting "chartb" would go between chartarea and chartformat.
        Dim n_chartarea_creator As New CreatorResolver.action_chartarea_creator(ResolverActionAttributes.None)
        _actions.Add(n_chartarea_creator)

        Dim n_chartformat_creator As New CreatorResolver.action_chartformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_chartformat_creator)

        ' Chartgroup and chartgroups are registered as two constructions. Deleting either Dim line
        ' without its Add, or the reverse, fails to compile because of the unused or undeclared
        ' local.
        Dim n_chartgroup_creator As New CreatorResolver.action_chartgroup_creator(ResolverActionAttributes.None)
        _actions.Add(n_chartgroup_creator)

        Dim n_chartgroups_creator As New CreatorResolver.action_chartgroups_creator(ResolverActionAttributes.None)
        _actions.Add(n_chartgroups_creator)

        Dim n_chartobject_creator As New CreatorResolver.action_chartobject_creator(ResolverActionAttributes.None)
        _actions.Add(n_chartobject_creator)

        Dim n_chartobjects_creator As New CreatorResolver.action_chartobjects_creator(ResolverActionAttributes.None)
        _actions.Add(n_chartobjects_creator)

        ' Charts follows chartobjects: after "chart", "o" comes before "s". Charttitle comes after
        ' charts because "s" comes before "t".
        Dim n_charts_creator As New CreatorResolver.action_charts_creator(ResolverActionAttributes.None)
        _actions.Add(n_charts_creator)

        Dim n_charttitle_creator As New CreatorResolver.action_charttitle_creator(ResolverActionAttributes.None)
        _actions.Add(n_charttitle_creator)

        ' Chartview closes the chart run. Colorformat follows because "h" comes before "o" at the
        ' second letter.
        Dim n_chartview_creator As New CreatorResolver.action_chartview_creator(ResolverActionAttributes.None)
        _actions.Add(n_chartview_creator)

        Dim n_colorformat_creator As New CreatorResolver.action_colorformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_colorformat_creator)

        ' Colorscale precedes colorstop: after "colors", "c" comes before "t". Colorstops then
        ' follows its prefix, colorstop.
        Dim n_colorscale_creator As New CreatorResolver.action_colorscale_creator(ResolverActionAttributes.None)
        _actions.Add(n_colorscale_creator)

        Dim n_colorstop_creator As New CreatorResolver.action_colorstop_creator(ResolverActionAttributes.None)
        _actions.Add(n_colorstop_creator)

        Dim n_colorstops_creator As New CreatorResolver.action_colorstops_creator(ResolverActionAttributes.None)
        _actions.Add(n_colorstops_creator)

        ' Comment follows the color kinds at the third letter, where "l" comes before "m".
        Dim n_comment_creator As New CreatorResolver.action_comment_creator(ResolverActionAttributes.None)
        _actions.Add(n_comment_creator)

        Dim n_comments_creator As New CreatorResolver.action_comments_creator(ResolverActionAttributes.None)
        _actions.Add(n_comments_creator)

        ' Conditionvalue follows comments at the third letter, where "m" comes before "n".
        Dim n_conditionvalue_creator As New CreatorResolver.action_conditionvalue_creator(ResolverActionAttributes.None)
        _actions.Add(n_conditionvalue_creator)

        ' Connections precedes connectorformat: after "connect", "i" comes before "o".
        Dim n_connections_creator As New CreatorResolver.action_connections_creator(ResolverActionAttributes.None)
        _actions.Add(n_connections_creator)

        Dim n_connectorformat_creator As New CreatorResolver.action_connectorformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_connectorformat_creator)

        ' Controlformat follows connectorformat at the fourth letter, where "n" comes before "t".
        Dim n_controlformat_creator As New CreatorResolver.action_controlformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_controlformat_creator)

        ' Cubefield and cubefields come before every custom kind because "b" comes before "s" at
        ' the third letter.
        Dim n_cubefield_creator As New CreatorResolver.action_cubefield_creator(ResolverActionAttributes.None)
        _actions.Add(n_cubefield_creator)

        Dim n_cubefields_creator As New CreatorResolver.action_cubefields_creator(ResolverActionAttributes.None)
        _actions.Add(n_cubefields_creator)

        ' Here the plural comes first. Customproperties precedes customproperty because "i" comes
        ' before "y" at their first difference, unlike addin and addins.
        Dim n_customproperties_creator As New CreatorResolver.action_customproperties_creator(ResolverActionAttributes.None)
        _actions.Add(n_customproperties_creator)

        Dim n_customproperty_creator As New CreatorResolver.action_customproperty_creator(ResolverActionAttributes.None)
        _actions.Add(n_customproperty_creator)

        ' Customview and customviews follow customproperty because "p" comes before "v" after
        ' "custom".
        Dim n_customview_creator As New CreatorResolver.action_customview_creator(ResolverActionAttributes.None)
        _actions.Add(n_customview_creator)

        Dim n_customviews_creator As New CreatorResolver.action_customviews_creator(ResolverActionAttributes.None)
        _actions.Add(n_customviews_creator)

        ' Databar, datalabel, datalabels and datatable share "data" and sort by the next letter:
        ' b, l, t.
        Dim n_databar_creator As New CreatorResolver.action_databar_creator(ResolverActionAttributes.None)
        _actions.Add(n_databar_creator)

        Dim n_datalabel_creator As New CreatorResolver.action_datalabel_creator(ResolverActionAttributes.None)
        _actions.Add(n_datalabel_creator)

        Dim n_datalabels_creator As New CreatorResolver.action_datalabels_creator(ResolverActionAttributes.None)
        _actions.Add(n_datalabels_creator)

        Dim n_datatable_creator As New CreatorResolver.action_datatable_creator(ResolverActionAttributes.None)
        _actions.Add(n_datatable_creator)

        ' Defaultweboptions is its own entry, separate from weboptions further down. Removing one
        ' leaves the other registered.
        Dim n_defaultweboptions_creator As New CreatorResolver.action_defaultweboptions_creator(ResolverActionAttributes.None)
        _actions.Add(n_defaultweboptions_creator)

        ' Dialog, dialogs and dialogsheetview form a chain in which each name is a prefix of the
        ' next one's start. So dialogs sits between dialog and dialogsheetview.
        Dim n_dialog_creator As New CreatorResolver.action_dialog_creator(ResolverActionAttributes.None)
        _actions.Add(n_dialog_creator)

        Dim n_dialogs_creator As New CreatorResolver.action_dialogs_creator(ResolverActionAttributes.None)
        _actions.Add(n_dialogs_creator)

        Dim n_dialogsheetview_creator As New CreatorResolver.action_dialogsheetview_creator(ResolverActionAttributes.None)
        _actions.Add(n_dialogsheetview_creator)

        ' Displayunitlabel follows the dialog kinds because "a" comes before "s" at the third
        ' letter.
        Dim n_displayunitlabel_creator As New CreatorResolver.action_displayunitlabel_creator(ResolverActionAttributes.None)
        _actions.Add(n_displayunitlabel_creator)

        ' Downbars and droplines follow at the second letter, "o" then "r". Upbars is registered
        ' separately, much later.
        Dim n_downbars_creator As New CreatorResolver.action_downbars_creator(ResolverActionAttributes.None)
        _actions.Add(n_downbars_creator)

        Dim n_droplines_creator As New CreatorResolver.action_droplines_creator(ResolverActionAttributes.None)
        _actions.Add(n_droplines_creator)

        ' Error opens a run of error, errorbars, errorcheckingoptions and errors. The plural
        ' errors is last because "s" comes after "b" and "c", so it is not next to error.
        Dim n_error_creator As New CreatorResolver.action_error_creator(ResolverActionAttributes.None)
        _actions.Add(n_error_creator)

        Dim n_errorbars_creator As New CreatorResolver.action_errorbars_creator(ResolverActionAttributes.None)
        _actions.Add(n_errorbars_creator)

        ' Errorcheckingoptions is an options-style kind. Its construction takes the same single
        ' attribute argument as every collection or element kind here.
        Dim n_errorcheckingoptions_creator As New CreatorResolver.action_errorcheckingoptions_creator(ResolverActionAttributes.None)
        _actions.Add(n_errorcheckingoptions_creator)

        Dim n_errors_creator As New CreatorResolver.action_errors_creator(ResolverActionAttributes.None)
        _actions.Add(n_errors_creator)

        ' Fillformat precedes filter: after "fil", the second "l" comes before "t".
        Dim n_fillformat_creator As New CreatorResolver.action_fillformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_fillformat_creator)

        Dim n_filter_creator As New CreatorResolver.action_filter_creator(ResolverActionAttributes.None)
        _actions.Add(n_filter_creator)

        ' Filters follows its prefix, filter. Floor then follows at the second letter, where "i"
        ' comes before "l".
        Dim n_filters_creator As New CreatorResolver.action_filters_creator(ResolverActionAttributes.None)
        _actions.Add(n_filters_creator)

        Dim n_floor_creator As New CreatorResolver.action_floor_creator(ResolverActionAttributes.None)
        _actions.Add(n_floor_creator)

        ' Font comes before the format kinds at the second letter, where "o" matches and then "n"
        ' comes before "r".
        Dim n_font_creator As New CreatorResolver.action_font_creator(ResolverActionAttributes.None)
        _actions.Add(n_font_creator)

        Dim n_formatcolor_creator As New CreatorResolver.action_formatcolor_creator(ResolverActionAttributes.None)
        _actions.Add(n_formatcolor_creator)

        ' Formatcondition and formatconditions follow formatcolor: after "formatco", "l" comes
        ' before "n".
        Dim n_formatcondition_creator As New CreatorResolver.action_formatcondition_creator(ResolverActionAttributes.None)
        _actions.Add(n_formatcondition_creator)

        Dim n_formatconditions_creator As New CreatorResolver.action_formatconditions_creator(ResolverActionAttributes.None)
        _actions.Add(n_formatconditions_creator)

        ' Freeformbuilder follows the format kinds because "o" comes before "r" at the second
        ' letter.
        Dim n_freeformbuilder_creator As New CreatorResolver.action_freeformbuilder_creator(ResolverActionAttributes.None)
        _actions.Add(n_freeformbuilder_creator)

        ' Graphic, gridlines and groupshapes share "g" and "r", and sort by the third letter: a,
        ' i, o.
        Dim n_graphic_creator As New CreatorResolver.action_graphic_creator(ResolverActionAttributes.None)
        _actions.Add(n_graphic_creator)

        Dim n_gridlines_creator As New CreatorResolver.action_gridlines_creator(ResolverActionAttributes.None)
        _actions.Add(n_gridlines_creator)

        Dim n_groupshapes_creator As New CreatorResolver.action_groupshapes_creator(ResolverActionAttributes.None)
        _actions.Add(n_groupshapes_creator)

        ' Hilolines comes before hpagebreak because "i" comes before "p". The vpagebreak kinds sit
        ' far away near the end, so the two page-break pairs are not adjacent.
        Dim n_hilolines_creator As New CreatorResolver.action_hilolines_creator(ResolverActionAttributes.None)
        _actions.Add(n_hilolines_creator)

        Dim n_hpagebreak_creator As New CreatorResolver.action_hpagebreak_creator(ResolverActionAttributes.None)
        _actions.Add(n_hpagebreak_creator)

        Dim n_hpagebreaks_creator As New CreatorResolver.action_hpagebreaks_creator(ResolverActionAttributes.None)
        _actions.Add(n_hpagebreaks_creator)

        ' Hyperlink and hyperlinks close the h run, since "y" follows "p" at the second letter.
        Dim n_hyperlink_creator As New CreatorResolver.action_hyperlink_creator(ResolverActionAttributes.None)
        _actions.Add(n_hyperlink_creator)

        Dim n_hyperlinks_creator As New CreatorResolver.action_hyperlinks_creator(ResolverActionAttributes.None)
        _actions.Add(n_hyperlinks_creator)

        ' Icon starts the icon run: icon, iconset, iconsetcondition, iconsets. Iconsetcondition
        ' falls between iconset and iconsets because "c" comes before "s".
        Dim n_icon_creator As New CreatorResolver.action_icon_creator(ResolverActionAttributes.None)
        _actions.Add(n_icon_creator)

        Dim n_iconset_creator As New CreatorResolver.action_iconset_creator(ResolverActionAttributes.None)
        _actions.Add(n_iconset_creator)

        Dim n_iconsetcondition_creator As New CreatorResolver.action_iconsetcondition_creator(ResolverActionAttributes.None)
        _actions.Add(n_iconsetcondition_creator)

        Dim n_iconsets_creator As New CreatorResolver.action_iconsets_creator(ResolverActionAttributes.None)
        _actions.Add(n_iconsets_creator)

        ' Interior follows the icon kinds because "n" comes after "c" at the second letter.
        Dim n_interior_creator As New CreatorResolver.action_interior_creator(ResolverActionAttributes.None)
        _actions.Add(n_interior_creator)

        ' Leaderlines precedes legend: after "le", "a" comes before "g".
        Dim n_leaderlines_creator As New CreatorResolver.action_leaderlines_creator(ResolverActionAttributes.None)
        _actions.Add(n_leaderlines_creator)

        Dim n_legend_creator As New CreatorResolver.action_legend_creator(ResolverActionAttributes.None)
        _actions.Add(n_legend_creator)

        ' Legendentries precedes legendentry because "i" comes before "y", the same split as
        ' customproperties and customproperty.
        Dim n_legendentries_creator As New CreatorResolver.action_legendentries_creator(ResolverActionAttributes.None)
        _actions.Add(n_legendentries_creator)

        Dim n_legendentry_creator As New CreatorResolver.action_legendentry_creator(ResolverActionAttributes.None)
        _actions.Add(n_legendentry_creator)

        ' Legendkey follows legendentry because "e" comes before "k" after "legend".
        Dim n_legendkey_creator As New CreatorResolver.action_legendkey_creator(ResolverActionAttributes.None)
        _actions.Add(n_legendkey_creator)

        ' Lineargradient precedes lineformat: after "line", "a" comes before "f".
        ' Rectangulargradient is the other gradient kind, registered much later under "r".
        Dim n_lineargradient_creator As New CreatorResolver.action_lineargradient_creator(ResolverActionAttributes.None)
        _actions.Add(n_lineargradient_creator)

        Dim n_lineformat_creator As New CreatorResolver.action_lineformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_lineformat_creator)

        ' Linkformat follows lineformat at the fourth letter, where "e" comes before "k".
        Dim n_linkformat_creator As New CreatorResolver.action_linkformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_linkformat_creator)

        ' The list run goes listcolumn, listcolumns, listdataformat, listobject, listobjects,
        ' listrow, listrows, ordered after "list" by c, d, o, r.
        Dim n_listcolumn_creator As New CreatorResolver.action_listcolumn_creator(ResolverActionAttributes.None)
        _actions.Add(n_listcolumn_creator)

        Dim n_listcolumns_creator As New CreatorResolver.action_listcolumns_creator(ResolverActionAttributes.None)
        _actions.Add(n_listcolumns_creator)

        Dim n_listdataformat_creator As New CreatorResolver.action_listdataformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_listdataformat_creator)

        ' Listobject has its own entry apart from listobjects and from the listrow and listcolumn
        ' kinds. Each entry here is one construction and one Add, with no link between them.
        Dim n_listobject_creator As New CreatorResolver.action_listobject_creator(ResolverActionAttributes.None)
        _actions.Add(n_listobject_creator)

        Dim n_listobjects_creator As New CreatorResolver.action_listobjects_creator(ResolverActionAttributes.None)
        _actions.Add(n_listobjects_creator)

        Dim n_listrow_creator As New CreatorResolver.action_listrow_creator(ResolverActionAttributes.None)
        _actions.Add(n_listrow_creator)

        Dim n_listrows_creator As New CreatorResolver.action_listrows_creator(ResolverActionAttributes.None)
        _actions.Add(n_listrows_creator)

        ' Mailer, moduleview and multithreadedcalculation sort by the second letter: a, o, u.
        Dim n_mailer_creator As New CreatorResolver.action_mailer_creator(ResolverActionAttributes.None)
        _actions.Add(n_mailer_creator)

        Dim n_moduleview_creator As New CreatorResolver.action_moduleview_creator(ResolverActionAttributes.None)
        _actions.Add(n_moduleview_creator)

        Dim n_multithreadedcalculation_creator As New CreatorResolver.action_multithreadedcalculation_creator(ResolverActionAttributes.None)
        _actions.Add(n_multithreadedcalculation_creator)

        ' Name and names are adjacent, and the odbc kinds follow because "n" comes before "o".
        Dim n_name_creator As New CreatorResolver.action_name_creator(ResolverActionAttributes.None)
        _actions.Add(n_name_creator)

        Dim n_names_creator As New CreatorResolver.action_names_creator(ResolverActionAttributes.None)
        _actions.Add(n_names_creator)

        ' ODBC and OLE DB kinds each have their own connection, error and errors actions. Dropping
        ' one provider's entries leaves the other provider's entries unaffected.
        Dim n_odbcconnection_creator As New CreatorResolver.action_odbcconnection_creator(ResolverActionAttributes.None)
        _actions.Add(n_odbcconnection_creator)

        ' Odbcerror sits between odbcconnection and odbcerrors because "c" comes before "e" after
        ' "odbc".
        Dim n_odbcerror_creator As New CreatorResolver.action_odbcerror_creator(ResolverActionAttributes.None)
        _actions.Add(n_odbcerror_creator)

        Dim n_odbcerrors_creator As New CreatorResolver.action_odbcerrors_creator(ResolverActionAttributes.None)
        _actions.Add(n_odbcerrors_creator)

        ' Oledbconnection starts the second provider run. Its three entries mirror the odbc three
        ' in the same connection, error, errors order.
        Dim n_oledbconnection_creator As New CreatorResolver.action_oledbconnection_creator(ResolverActionAttributes.None)
        _actions.Add(n_oledbconnection_creator)

        Dim n_oledberror_creator As New CreatorResolver.action_oledberror_creator(ResolverActionAttributes.None)
        _actions.Add(n_oledberror_creator)

        Dim n_oledberrors_creator As New CreatorResolver.action_oledberrors_creator(ResolverActionAttributes.None)
        _actions.Add(n_oledberrors_creator)

        ' Oleformat follows the oledb kinds: after "ole", "d" comes before "f". Oleobject follows
        ' because "f" comes before "o".
        Dim n_oleformat_creator As New CreatorResolver.action_oleformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_oleformat_creator)

        Dim n_oleobject_creator As New CreatorResolver.action_oleobject_creator(ResolverActionAttributes.None)
        _actions.Add(n_oleobject_creator)

        Dim n_oleobjects_creator As New CreatorResolver.action_oleobjects_creator(ResolverActionAttributes.None)
        _actions.Add(n_oleobjects_creator)

        ' Outline follows every "ol" name at the second letter, where "l" comes before "u".
        Dim n_outline_creator As New CreatorResolver.action_outline_creator(ResolverActionAttributes.None)
        _actions.Add(n_outline_creator)

        ' Pagesetup, pane, panes and parameter sort within "pa" by the third letter: g, n, r.
        Dim n_pagesetup_creator As New CreatorResolver.action_pagesetup_creator(ResolverActionAttributes.None)
        _actions.Add(n_pagesetup_creator)

        Dim n_pane_creator As New CreatorResolver.action_pane_creator(ResolverActionAttributes.None)
        _actions.Add(n_pane_creator)

        Dim n_panes_creator As New CreatorResolver.action_panes_creator(ResolverActionAttributes.None)
        _actions.Add(n_panes_creator)

        ' Parameter and parameters are registered like any other pair. Nothing in this method
        ' checks names for clashes, so two distinct classes here could in principle serve one
        ' kind.
        Dim n_parameter_creator As New CreatorResolver.action_parameter_creator(ResolverActionAttributes.None)
        _actions.Add(n_parameter_creator)

        Dim n_parameters_creator As New CreatorResolver.action_parameters_creator(ResolverActionAttributes.None)
        _actions.Add(n_parameters_creator)

        ' Phonetic and phonetics follow parameters because "a" comes before "h" at the second
        ' letter.
        Dim n_phonetic_creator As New CreatorResolver.action_phonetic_creator(ResolverActionAttributes.None)
        _actions.Add(n_phonetic_creator)

        Dim n_phonetics_creator As New CreatorResolver.action_phonetics_creator(ResolverActionAttributes.None)
        _actions.Add(n_phonetics_creator)

        ' Pictureformat precedes every pivot kind: after "pi", "c" comes before "v".
        Dim n_pictureformat_creator As New CreatorResolver.action_pictureformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_pictureformat_creator)

        ' The pivot kinds, from pivotaxis through pivottables, form the longest related run. Each
        ' is registered on its own, so a script can create any of them without first creating the
        ' pivot table.
        Dim n_pivotaxis_creator As New CreatorResolver.action_pivotaxis_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotaxis_creator)

        ' Pivotcache and pivotcaches come after pivotaxis because "a" matches and then "x" is
        ' compared with "c"? No: after "pivot", "a" comes before "c", so pivotaxis is first.
        Dim n_pivotcache_creator As New CreatorResolver.action_pivotcache_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotcache_creator)

        Dim n_pivotcaches_creator As New CreatorResolver.action_pivotcaches_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotcaches_creator)

        ' Pivotcell follows pivotcaches: after "pivotc", "a" comes before "e".
        Dim n_pivotcell_creator As New CreatorResolver.action_pivotcell_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotcell_creator)

        Dim n_pivotfield_creator As New CreatorResolver.action_pivotfield_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotfield_creator)

        Dim n_pivotfields_creator As New CreatorResolver.action_pivotfields_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotfields_creator)

        ' Pivotfilter follows pivotfields: after "pivotfi", "e" comes before "l". Pivotformula
        ' follows because "i" comes before "o".
        Dim n_pivotfilter_creator As New CreatorResolver.action_pivotfilter_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotfilter_creator)

        Dim n_pivotfilters_creator As New CreatorResolver.action_pivotfilters_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotfilters_creator)

        Dim n_pivotformula_creator As New CreatorResolver.action_pivotformula_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotformula_creator)

        Dim n_pivotformulas_creator As New CreatorResolver.action_pivotformulas_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotformulas_creator)

        ' Pivotitem, pivotitemlist and pivotitems follow the prefix rule and then "l" before "s",
        ' so pivotitemlist sits between the singular and the plural.
        Dim n_pivotitem_creator As New CreatorResolver.action_pivotitem_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotitem_creator)

        Dim n_pivotitemlist_creator As New CreatorResolver.action_pivotitemlist_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotitemlist_creator)

        Dim n_pivotitems_creator As New CreatorResolver.action_pivotitems_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotitems_creator)

        ' Pivotlayout precedes pivotline because after "pivotl", "a" comes before "i".
        Dim n_pivotlayout_creator As New CreatorResolver.action_pivotlayout_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotlayout_creator)

        Dim n_pivotline_creator As New CreatorResolver.action_pivotline_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotline_creator)

        ' Pivotlinecells sits between pivotline and pivotlines because "c" comes before "s" after
        ' "pivotline".
        Dim n_pivotlinecells_creator As New CreatorResolver.action_pivotlinecells_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotlinecells_creator)

        Dim n_pivotlines_creator As New CreatorResolver.action_pivotlines_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivotlines_creator)

        ' Pivottable and pivottables close the pivot run because "t" is the latest letter after
        ' "pivot" among these names.
        Dim n_pivottable_creator As New CreatorResolver.action_pivottable_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivottable_creator)

        Dim n_pivottables_creator As New CreatorResolver.action_pivottables_creator(ResolverActionAttributes.None)
        _actions.Add(n_pivottables_creator)

        ' Plotarea follows all pivot kinds at the second letter, where "i" comes before "l".
        Dim n_plotarea_creator As New CreatorResolver.action_plotarea_creator(ResolverActionAttributes.None)
        _actions.Add(n_plotarea_creator)

        ' Point and points come after plotarea at the second letter, "l" then "o". Publishobject
        ' follows at "u".
        Dim n_point_creator As New CreatorResolver.action_point_creator(ResolverActionAttributes.None)
        _actions.Add(n_point_creator)

        Dim n_points_creator As New CreatorResolver.action_points_creator(ResolverActionAttributes.None)
        _actions.Add(n_points_creator)

        Dim n_publishobject_creator As New CreatorResolver.action_publishobject_creator(ResolverActionAttributes.None)
        _actions.Add(n_publishobject_creator)

        Dim n_publishobjects_creator As New CreatorResolver.action_publishobjects_creator(ResolverActionAttributes.None)
        _actions.Add(n_publishobjects_creator)

        ' Querytable and querytables are the only "q" kinds and sit between the "p" and "r" runs.
        Dim n_querytable_creator As New CreatorResolver.action_querytable_creator(ResolverActionAttributes.None)
        _actions.Add(n_querytable_creator)

        Dim n_querytables_creator As New CreatorResolver.action_querytables_creator(ResolverActionAttributes.None)
        _actions.Add(n_querytables_creator)

        ' Range and ranges precede recentfile at the second letter, where "a" comes before "e".
        Dim n_range_creator As New CreatorResolver.action_range_creator(ResolverActionAttributes.None)
        _actions.Add(n_range_creator)

        Dim n_ranges_creator As New CreatorResolver.action_ranges_creator(ResolverActionAttributes.None)
        _actions.Add(n_ranges_creator)

        Dim n_recentfile_creator As New CreatorResolver.action_recentfile_creator(ResolverActionAttributes.None)
        _actions.Add(n_recentfile_creator)

        Dim n_recentfiles_creator As New CreatorResolver.action_recentfiles_creator(ResolverActionAttributes.None)
        _actions.Add(n_recentfiles_creator)

        ' Rectangulargradient follows recentfiles: after "rec", "e" comes before "t".
        Dim n_rectangulargradient_creator As New CreatorResolver.action_rectangulargradient_creator(ResolverActionAttributes.None)
        _actions.Add(n_rectangulargradient_creator)

        ' Research and routingslip close the r run by the second letter, "e" then "o".
        Dim n_research_creator As New CreatorResolver.action_research_creator(ResolverActionAttributes.None)
        _actions.Add(n_research_creator)

        Dim n_routingslip_creator As New CreatorResolver.action_routingslip_creator(ResolverActionAttributes.None)
        _actions.Add(n_routingslip_creator)

        ' Scenario and scenarios precede series at the second letter, where "c" comes before "e".
        Dim n_scenario_creator As New CreatorResolver.action_scenario_creator(ResolverActionAttributes.None)
        _actions.Add(n_scenario_creator)

        Dim n_scenarios_creator As New CreatorResolver.action_scenarios_creator(ResolverActionAttributes.None)
        _actions.Add(n_scenarios_creator)

        ' Series is a single name that already ends in "s". Seriescollection and serieslines
        ' follow it as extensions, not as plural forms.
        Dim n_series_creator As New CreatorResolver.action_series_creator(ResolverActionAttributes.None)
        _actions.Add(n_series_creator)

        Dim n_seriescollection_creator As New CreatorResolver.action_seriescollection_creator(ResolverActionAttributes.None)
        _actions.Add(n_seriescollection_creator)

        Dim n_serieslines_creator As New CreatorResolver.action_serieslines_creator(ResolverActionAttributes.None)
        _actions.Add(n_serieslines_creator)

        ' Serverviewableitems follows serieslines: after "ser", "i" comes before "v".
        Dim n_serverviewableitems_creator As New CreatorResolver.action_serverviewableitems_creator(ResolverActionAttributes.None)
        _actions.Add(n_serverviewableitems_creator)

        ' Shadowformat precedes shape: after "sha", "d" comes before "p".
        Dim n_shadowformat_creator As New CreatorResolver.action_shadowformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_shadowformat_creator)

        ' Shape starts the run shape, shapenode, shapenodes, shaperange, shapes. Shapes comes
        ' after shaperange because "r" comes before "s".
        Dim n_shape_creator As New CreatorResolver.action_shape_creator(ResolverActionAttributes.None)
        _actions.Add(n_shape_creator)

        Dim n_shapenode_creator As New CreatorResolver.action_shapenode_creator(ResolverActionAttributes.None)
        _actions.Add(n_shapenode_creator)

        Dim n_shapenodes_creator As New CreatorResolver.action_shapenodes_creator(ResolverActionAttributes.None)
        _actions.Add(n_shapenodes_creator)

        Dim n_shaperange_creator As New CreatorResolver.action_shaperange_creator(ResolverActionAttributes.None)
        _actions.Add(n_shaperange_creator)

        Dim n_shapes_creator As New CreatorResolver.action_shapes_creator(ResolverActionAttributes.None)
        _actions.Add(n_shapes_creator)

        ' Sheets, sheetviews, worksheet, worksheets and worksheetview are all distinct actions.
        ' Sheets is not replaced by worksheets or the other way round.
        Dim n_sheets_creator As New CreatorResolver.action_sheets_creator(ResolverActionAttributes.None)
        ' Sheets and sheetviews follow the shape kinds at the third letter, where "a" comes before
        ' "e".
        _actions.Add(n_sheets_creator)

        Dim n_sheetviews_creator As New CreatorResolver.action_sheetviews_creator(ResolverActionAttributes.None)
        _actions.Add(n_sheetviews_creator)

        ' Smarttag starts a run that ends with smarttags. Every "smarttaga", "smarttago" and
        ' "smarttagr" name falls between the singular and the plural.
        Dim n_smarttag_creator As New CreatorResolver.action_smarttag_creator(ResolverActionAttributes.None)
        _actions.Add(n_smarttag_creator)

        Dim n_smarttagaction_creator As New CreatorResolver.action_smarttagaction_creator(ResolverActionAttributes.None)
        _actions.Add(n_smarttagaction_creator)

        Dim n_smarttagactions_creator As New CreatorResolver.action_smarttagactions_creator(ResolverActionAttributes.None)
        _actions.Add(n_smarttagactions_creator)

        Dim n_smarttagoptions_creator As New CreatorResolver.action_smarttagoptions_creator(ResolverActionAttributes.None)
        _actions.Add(n_smarttagoptions_creator)

        Dim n_smarttagrecognizer_creator As New CreatorResolver.action_smarttagrecognizer_creator(ResolverActionAttributes.None)
        _actions.Add(n_smarttagrecognizer_creator)

        Dim n_smarttagrecognizers_creator As New CreatorResolver.action_smarttagrecognizers_creator(ResolverActionAttributes.None)
        _actions.Add(n_smarttagrecognizers_creator)

        Dim n_smarttags_creator As New CreatorResolver.action_smarttags_creator(ResolverActionAttributes.None)
        _actions.Add(n_smarttags_creator)

        ' Sort, sortfield and sortfields come before soundnote: after "so", "r" comes before "u".
        Dim n_sort_creator As New CreatorResolver.action_sort_creator(ResolverActionAttributes.None)
        _actions.Add(n_sort_creator)

        Dim n_sortfield_creator As New CreatorResolver.action_sortfield_creator(ResolverActionAttributes.None)
        _actions.Add(n_sortfield_creator)

        Dim n_sortfields_creator As New CreatorResolver.action_sortfields_creator(ResolverActionAttributes.None)
        _actions.Add(n_sortfields_creator)

        Dim n_soundnote_creator As New CreatorResolver.action_soundnote_creator(ResolverActionAttributes.None)
        _actions.Add(n_soundnote_creator)

        ' Style and styles come after soundnote at the second letter, where "o" comes before "t".
        Dim n_style_creator As New CreatorResolver.action_style_creator(ResolverActionAttributes.None)
        _actions.Add(n_style_creator)

        Dim n_styles_creator As New CreatorResolver.action_styles_creator(ResolverActionAttributes.None)
        _actions.Add(n_styles_creator)

        ' Tab precedes tablestyle as its prefix. Tablestyles follows tablestyleelements because
        ' "e" comes before "s" after "tablestyle".
        Dim n_tab_creator As New CreatorResolver.action_tab_creator(ResolverActionAttributes.None)
        _actions.Add(n_tab_creator)

        Dim n_tablestyle_creator As New CreatorResolver.action_tablestyle_creator(ResolverActionAttributes.None)
        _actions.Add(n_tablestyle_creator)

        Dim n_tablestyleelement_creator As New CreatorResolver.action_tablestyleelement_creator(ResolverActionAttributes.None)
        _actions.Add(n_tablestyleelement_creator)

        Dim n_tablestyleelements_creator As New CreatorResolver.action_tablestyleelements_creator(ResolverActionAttributes.None)
        _actions.Add(n_tablestyleelements_creator)

        Dim n_tablestyles_creator As New CreatorResolver.action_tablestyles_creator(ResolverActionAttributes.None)
        _actions.Add(n_tablestyles_creator)

        ' Texteffectformat precedes textframe: after "text", "e" comes before "f".
        Dim n_texteffectformat_creator As New CreatorResolver.action_texteffectformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_texteffectformat_creator)

        Dim n_textframe_creator As New CreatorResolver.action_textframe_creator(ResolverActionAttributes.None)
        ' Textframe comes before textframe2 because textframe is the prefix of the longer name.
        _actions.Add(n_textframe_creator)

        ' Textframe2 is registered separately from textframe. Both stay available, and removing
        ' either does not remove the other.
        Dim n_textframe2_creator As New CreatorResolver.action_textframe2_creator(ResolverActionAttributes.None)
        _actions.Add(n_textframe2_creator)

        ' Threedformat and ticklabels follow the text kinds at the second letter: "e", then "h",
        ' then "i".
        Dim n_threedformat_creator As New CreatorResolver.action_threedformat_creator(ResolverActionAttributes.None)
        _actions.Add(n_threedformat_creator)

        Dim n_ticklabels_creator As New CreatorResolver.action_ticklabels_creator(ResolverActionAttributes.None)
        _actions.Add(n_ticklabels_creator)

        ' Top10 is placed by its leading letters: "to" comes before "tr", so its digits never take
        ' part in placing it.
        Dim n_top10_creator As New CreatorResolver.action_top10_creator(ResolverActionAttributes.None)
        _actions.Add(n_top10_creator)

        ' Treeviewcontrol precedes trendline: after "tre", "e" comes before "n".
        Dim n_treeviewcontrol_creator As New CreatorResolver.action_treeviewcontrol_creator(ResolverActionAttributes.None)
        _actions.Add(n_treeviewcontrol_creator)

        ' Trendline and trendlines close the t run.
        Dim n_trendline_creator As New CreatorResolver.action_trendline_creator(ResolverActionAttributes.None)
        _actions.Add(n_trendline_creator)

        Dim n_trendlines_creator As New CreatorResolver.action_trendlines_creator(ResolverActionAttributes.None)
        _actions.Add(n_trendlines_creator)

        ' Uniquevalues, upbars and usedobjects sort by the second letter: n, p, s.
        Dim n_uniquevalues_creator As New CreatorResolver.action_uniquevalues_creator(ResolverActionAttributes.None)
        _actions.Add(n_uniquevalues_creator)

        Dim n_upbars_creator As New CreatorResolver.action_upbars_creator(ResolverActionAttributes.None)
        _actions.Add(n_upbars_creator)

        Dim n_usedobjects_creator As New CreatorResolver.action_usedobjects_creator(ResolverActionAttributes.None)
        _actions.Add(n_usedobjects_creator)

        ' Validation is the only "va" kind and sits before vpagebreak at the second letter, where
        ' "a" comes before "p".
        Dim n_validation_creator As New CreatorResolver.action_validation_creator(ResolverActionAttributes.None)
        _actions.Add(n_validation_creator)

        ' Vpagebreak and vpagebreaks are the counterparts, by naming, of the h pair registered
        ' earlier. Each is its own construction, with no reference to the other.
        Dim n_vpagebreak_creator As New CreatorResolver.action_vpagebreak_creator(ResolverActionAttributes.None)
        _actions.Add(n_vpagebreak_creator)

        Dim n_vpagebreaks_creator As New CreatorResolver.action_vpagebreaks_creator(ResolverActionAttributes.None)
        _actions.Add(n_vpagebreaks_creator)

        ' Walls, watch and watches sort after "wa" by the third letter: l, t.
        Dim n_walls_creator As New CreatorResolver.action_walls_creator(ResolverActionAttributes.None)
        _actions.Add(n_walls_creator)

        Dim n_watch_creator As New CreatorResolver.action_watch_creator(ResolverActionAttributes.None)
        _actions.Add(n_watch_creator)

        Dim n_watches_creator As New CreatorResolver.action_watches_creator(ResolverActionAttributes.None)
        _actions.Add(n_watches_creator)

        ' Weboptions follows watches at the second letter, where "a" comes before "e". It stays
        ' distinct from defaultweboptions.
        Dim n_weboptions_creator As New CreatorResolver.action_weboptions_creator(ResolverActionAttributes.None)
        _actions.Add(n_weboptions_creator)

        ' Window and windows precede the work kinds: after "w", "i" comes before "o".
        Dim n_window_creator As New CreatorResolver.action_window_creator(ResolverActionAttributes.None)
        _actions.Add(n_window_creator)

        Dim n_windows_creator As New CreatorResolver.action_windows_creator(ResolverActionAttributes.None)
        _actions.Add(n_windows_creator)

        ' Workbook, workbookconnection and workbooks form a prefix chain. Workbookconnection sits
        ' between the singular and the plural because "c" comes before "s".
        Dim n_workbook_creator As New CreatorResolver.action_workbook_creator(ResolverActionAttributes.None)
        _actions.Add(n_workbook_creator)

        Dim n_workbookconnection_creator As New CreatorResolver.action_workbookconnection_creator(ResolverActionAttributes.None)
        _actions.Add(n_workbookconnection_creator)

        Dim n_workbooks_creator As New CreatorResolver.action_workbooks_creator(ResolverActionAttributes.None)
        _actions.Add(n_workbooks_creator)

        ' Worksheet precedes worksheetfunction, worksheets and worksheetview, which follow by c?
        ' No: after "worksheet", they sort by f, s, v.
        Dim n_worksheet_creator As New CreatorResolver.action_worksheet_creator(ResolverActionAttributes.None)
        _actions.Add(n_worksheet_creator)

        Dim n_worksheetfunction_creator As New CreatorResolver.action_worksheetfunction_creator(ResolverActionAttributes.None)
        _actions.Add(n_worksheetfunction_creator)

        Dim n_worksheets_creator As New CreatorResolver.action_worksheets_creator(ResolverActionAttributes.None)
        _actions.Add(n_worksheets_creator)

        Dim n_worksheetview_creator As New CreatorResolver.action_worksheetview_creator(ResolverActionAttributes.None)
        ' Worksheetview is the last w entry, and the xml kinds follow because "w" comes before
        ' "x".
        _actions.Add(n_worksheetview_creator)

        ' The XML kinds, from xmldatabinding through xmlschemas, plus xpath, are registered last
        ' only because of the alphabetical order. Nothing in this method makes them depend on
        ' earlier entries.
        Dim n_xmldatabinding_creator As New CreatorResolver.action_xmldatabinding_creator(ResolverActionAttributes.None)
        ' The xml run goes xmldatabinding, xmlmap, xmlmaps, xmlnamespace, xmlnamespaces,
        ' xmlschema, xmlschemas, ordered after "xml" by d, m, n, s.
        _actions.Add(n_xmldatabinding_creator)

        Dim n_xmlmap_creator As New CreatorResolver.action_xmlmap_creator(ResolverActionAttributes.None)
        _actions.Add(n_xmlmap_creator)

        Dim n_xmlmaps_creator As New CreatorResolver.action_xmlmaps_creator(ResolverActionAttributes.None)
        _actions.Add(n_xmlmaps_creator)

        Dim n_xmlnamespace_creator As New CreatorResolver.action_xmlnamespace_creator(ResolverActionAttributes.None)
        ' Xmlnamespace follows xmlmaps: after "xml", "m" comes before "n".
        _actions.Add(n_xmlnamespace_creator)

        Dim n_xmlnamespaces_creator As New CreatorResolver.action_xmlnamespaces_creator(ResolverActionAttributes.None)
        _actions.Add(n_xmlnamespaces_creator)

        Dim n_xmlschema_creator As New CreatorResolver.action_xmlschema_creator(ResolverActionAttributes.None)
        ' Xmlschema and xmlschemas follow the namespace kinds because "n" comes before "s" after
        ' "xml".
        _actions.Add(n_xmlschema_creator)

        Dim n_xmlschemas_creator As New CreatorResolver.action_xmlschemas_creator(ResolverActionAttributes.None)
        _actions.Add(n_xmlschemas_creator)

        ' Xpath is the final registration because after "x", "m" comes before "p". A new kind
        ' sorting after xpath would be added below this Add.
        Dim n_xpath_creator As New CreatorResolver.action_xpath_creator(ResolverActionAttributes.None)
        ' This Add is the last statement. The method has no branch or early exit, so every call
        ' runs all of these constructions unconditionally unless a constructor throws.
        _actions.Add(n_xpath_creator)
    End Sub
End Class
