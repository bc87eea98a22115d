Imports cyrevan.script.common
Imports System.ComponentModel.Composition

Partial Public Class ApplicationResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the resolver's action list with one action per spreadsheet object type reachable from
    ''' the application element. That makes 225 entries, action0 through action224. Every entry is
    ''' built with ResolverActionAttributes.None, so none carries a special attribute. An action
    ''' that needs one must get a different value in its own constructor call. This method does not
    ''' clear _actions first, so a second call on the same instance adds the whole set again.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Entries are in alphabetical order of object name, and the number in each local name is
        ' the entry's position in that order, counting from zero. Each local is used only on the
        ' line after its declaration, so renumbering the locals after an insertion changes nothing
        ' at run time. Nothing here catches errors: if a constructor throws, the exception leaves
        ' this method. The actions added before that point stay in _actions and the ones after it
        ' are never added.
        Dim action0 As New action_aboveaverage_application(ResolverActionAttributes.None)
        _actions.Add(action0)

        ' Each action type appears exactly once in this method. Nothing here checks for
        ' duplicates, so registering an existing type a second time would go unnoticed by this
        ' code.
        Dim action1 As New action_action_application(ResolverActionAttributes.None)
        _actions.Add(action1)

        ' Positions given in these comments count within this method's order. They match indices
        ' in _actions only if _actions was empty before the call. actions comes right after action
        ' because action is a prefix of actions. When no other name sorts between them, a singular
        ' name always lands directly before its plural in the same way.
        Dim action2 As New action_actions_application(ResolverActionAttributes.None)
        _actions.Add(action2)

        Dim action3 As New action_addin_application(ResolverActionAttributes.None)
        _actions.Add(action3)

        ' Item types and their collection types are separate actions throughout, as with addin and
        ' addins, axis and axes, or chart and charts. Registering one of a pair does not register
        ' the other, so a new object type usually needs both.
        Dim action4 As New action_addins_application(ResolverActionAttributes.None)
        _actions.Add(action4)

        ' adjustments has no singular counterpart anywhere in this method, so it stands alone at
        ' position 5 rather than forming a pair like addin and addins before it.
        Dim action5 As New action_adjustments_application(ResolverActionAttributes.None)
        _actions.Add(action5)

        ' The application object is listed here like any other object type reachable from this
        ' element.
        Dim action6 As New action_application_application(ResolverActionAttributes.None)
        _actions.Add(action6)

        ' areas at position 7 is registered without any entry named area. A plural name here does
        ' not imply that its singular is also present, so each name has to be checked on its own.
        Dim action7 As New action_areas_application(ResolverActionAttributes.None)
        _actions.Add(action7)

        ' autocorrect, autofilter and autorecover take positions 8 to 10. They are ordered by
        ' their fifth letters, c, f and r, because all three share the auto prefix.
        Dim action8 As New action_autocorrect_application(ResolverActionAttributes.None)
        _actions.Add(action8)

        Dim action9 As New action_autofilter_application(ResolverActionAttributes.None)
        _actions.Add(action9)

        Dim action10 As New action_autorecover_application(ResolverActionAttributes.None)
        _actions.Add(action10)

        ' axes takes position 11, before axis at 12, because e sorts before i. A plural can
        ' precede its singular whenever the two spellings part before the shorter name ends.
        Dim action11 As New action_axes_application(ResolverActionAttributes.None)
        _actions.Add(action11)

        Dim action12 As New action_axis_application(ResolverActionAttributes.None)
        _actions.Add(action12)

        ' axistitle at position 13 is the last entry beginning with a. The a entries fill
        ' positions 0 through 13, fourteen entries, and border at 14 starts the b entries.
        Dim action13 As New action_axistitle_application(ResolverActionAttributes.None)
        _actions.Add(action13)

        Dim action14 As New action_border_application(ResolverActionAttributes.None)
        _actions.Add(action14)

        Dim action15 As New action_borders_application(ResolverActionAttributes.None)
        _actions.Add(action15)

        ' The c entries run from calculatedfields at 16 through customviews at 48. That is 33
        ' entries, the largest single-letter block in this method.
        Dim action16 As New action_calculatedfields_application(ResolverActionAttributes.None)
        _actions.Add(action16)

        Dim action17 As New action_calculateditems_application(ResolverActionAttributes.None)
        _actions.Add(action17)

        ' calculatedmember and calculatedmembers at 18 and 19 follow calculatedfields and
        ' calculateditems at 16 and 17. All four share the calculated prefix, and f and i sort
        ' before m.
        Dim action18 As New action_calculatedmember_application(ResolverActionAttributes.None)
        _actions.Add(action18)

        Dim action19 As New action_calculatedmembers_application(ResolverActionAttributes.None)
        _actions.Add(action19)

        Dim action20 As New action_calloutformat_application(ResolverActionAttributes.None)
        _actions.Add(action20)

        Dim action21 As New action_cellformat_application(ResolverActionAttributes.None)
        _actions.Add(action21)

        Dim action22 As New action_characters_application(ResolverActionAttributes.None)
        _actions.Add(action22)

        ' chart through chartview fill ten consecutive positions, 23 to 32. Because names with the
        ' chart prefix sort together, charts lands at 30, seven places after chart, with chartarea
        ' through chartobjects between them.
        Dim action23 As New action_chart_application(ResolverActionAttributes.None)
        _actions.Add(action23)

        Dim action24 As New action_chartarea_application(ResolverActionAttributes.None)
        _actions.Add(action24)

        Dim action25 As New action_chartformat_application(ResolverActionAttributes.None)
        _actions.Add(action25)

        Dim action26 As New action_chartgroup_application(ResolverActionAttributes.None)
        _actions.Add(action26)

        Dim action27 As New action_chartgroups_application(ResolverActionAttributes.None)
        _actions.Add(action27)

        Dim action28 As New action_chartobject_application(ResolverActionAttributes.None)
        _actions.Add(action28)

        Dim action29 As New action_chartobjects_application(ResolverActionAttributes.None)
        _actions.Add(action29)

        ' charts precedes charttitle at 31 because s sorts before t. A new name beginning with
        ' chart would land inside positions 23 to 32 and raise the position of charttitle,
        ' chartview and every later entry by one.
        Dim action30 As New action_charts_application(ResolverActionAttributes.None)
        _actions.Add(action30)

        Dim action31 As New action_charttitle_application(ResolverActionAttributes.None)
        _actions.Add(action31)

        Dim action32 As New action_chartview_application(ResolverActionAttributes.None)
        _actions.Add(action32)

        ' colorformat, colorscale, colorstop and colorstops take positions 33 to 36. They are
        ' ordered by the letters after color: f first, then sc before st, with stop before stops
        ' by the prefix rule.
        Dim action33 As New action_colorformat_application(ResolverActionAttributes.None)
        _actions.Add(action33)

        Dim action34 As New action_colorscale_application(ResolverActionAttributes.None)
        _actions.Add(action34)

        Dim action35 As New action_colorstop_application(ResolverActionAttributes.None)
        _actions.Add(action35)

        Dim action36 As New action_colorstops_application(ResolverActionAttributes.None)
        _actions.Add(action36)

        Dim action37 As New action_comment_application(ResolverActionAttributes.None)
        _actions.Add(action37)

        Dim action38 As New action_comments_application(ResolverActionAttributes.None)
        _actions.Add(action38)

        Dim action39 As New action_conditionvalue_application(ResolverActionAttributes.None)
        _actions.Add(action39)

        ' connections at 40 has no singular connection entry. The other names containing
        ' connection sort under their own first letters, so they sit far from it: odbcconnection
        ' at 106, oledbconnection at 109 and workbookconnection at 211.
        Dim action40 As New action_connections_application(ResolverActionAttributes.None)
        _actions.Add(action40)

        Dim action41 As New action_connectorformat_application(ResolverActionAttributes.None)
        _actions.Add(action41)

        Dim action42 As New action_controlformat_application(ResolverActionAttributes.None)
        _actions.Add(action42)

        Dim action43 As New action_cubefield_application(ResolverActionAttributes.None)
        _actions.Add(action43)

        Dim action44 As New action_cubefields_application(ResolverActionAttributes.None)
        _actions.Add(action44)

        ' customproperties at 45 comes before customproperty at 46, the reverse of the usual
        ' singular-then-plural order. The two spellings part at i against y, and i sorts first.
        Dim action45 As New action_customproperties_application(ResolverActionAttributes.None)
        _actions.Add(action45)

        Dim action46 As New action_customproperty_application(ResolverActionAttributes.None)
        _actions.Add(action46)

        Dim action47 As New action_customview_application(ResolverActionAttributes.None)
        _actions.Add(action47)

        Dim action48 As New action_customviews_application(ResolverActionAttributes.None)
        _actions.Add(action48)

        ' databar at 49 opens the d entries, which run to droplines at 59, eleven entries in all.
        Dim action49 As New action_databar_application(ResolverActionAttributes.None)
        _actions.Add(action49)

        Dim action50 As New action_datalabel_application(ResolverActionAttributes.None)
        _actions.Add(action50)

        Dim action51 As New action_datalabels_application(ResolverActionAttributes.None)
        _actions.Add(action51)

        Dim action52 As New action_datatable_application(ResolverActionAttributes.None)
        _actions.Add(action52)

        Dim action53 As New action_defaultweboptions_application(ResolverActionAttributes.None)
        _actions.Add(action53)

        Dim action54 As New action_dialog_application(ResolverActionAttributes.None)
        _actions.Add(action54)

        ' dialogs at 55 comes before dialogsheetview at 56 because dialogs is a prefix of
        ' dialogsheetview. When one name begins with the whole of another, the shorter one sorts
        ' first.
        Dim action55 As New action_dialogs_application(ResolverActionAttributes.None)
        _actions.Add(action55)

        Dim action56 As New action_dialogsheetview_application(ResolverActionAttributes.None)
        _actions.Add(action56)

        Dim action57 As New action_displayunitlabel_application(ResolverActionAttributes.None)
        _actions.Add(action57)

        Dim action58 As New action_downbars_application(ResolverActionAttributes.None)
        _actions.Add(action58)

        Dim action59 As New action_droplines_application(ResolverActionAttributes.None)
        _actions.Add(action59)

        ' error and errors are registered separately from odbcerror, odbcerrors, oledberror and
        ' oledberrors further down. Each is its own action type.
        Dim action60 As New action_error_application(ResolverActionAttributes.None)
        _actions.Add(action60)

        Dim action61 As New action_errorbars_application(ResolverActionAttributes.None)
        _actions.Add(action61)

        ' errorcheckingoptions at 62 sits between errorbars at 61 and errors at 63. As a result,
        ' error at 60 and errors are three positions apart rather than adjacent.
        Dim action62 As New action_errorcheckingoptions_application(ResolverActionAttributes.None)
        _actions.Add(action62)

        Dim action63 As New action_errors_application(ResolverActionAttributes.None)
        _actions.Add(action63)

        ' fillformat at 64 opens the f entries, which run through freeformbuilder at 72.
        ' formatcolor, formatcondition and formatconditions sort after font because fon sorts
        ' before for.
        Dim action64 As New action_fillformat_application(ResolverActionAttributes.None)
        _actions.Add(action64)

        Dim action65 As New action_filter_application(ResolverActionAttributes.None)
        _actions.Add(action65)

        Dim action66 As New action_filters_application(ResolverActionAttributes.None)
        _actions.Add(action66)

        Dim action67 As New action_floor_application(ResolverActionAttributes.None)
        _actions.Add(action67)

        Dim action68 As New action_font_application(ResolverActionAttributes.None)
        _actions.Add(action68)

        Dim action69 As New action_formatcolor_application(ResolverActionAttributes.None)
        _actions.Add(action69)

        Dim action70 As New action_formatcondition_application(ResolverActionAttributes.None)
        _actions.Add(action70)

        Dim action71 As New action_formatconditions_application(ResolverActionAttributes.None)
        _actions.Add(action71)

        Dim action72 As New action_freeformbuilder_application(ResolverActionAttributes.None)
        _actions.Add(action72)

        ' graphic, gridlines and groupshapes are the only g entries, at 73 to 75. groupshapes is a
        ' separate action type from shapes at 168 and shaperange at 167, and it sorts under g.
        Dim action73 As New action_graphic_application(ResolverActionAttributes.None)
        _actions.Add(action73)

        Dim action74 As New action_gridlines_application(ResolverActionAttributes.None)
        _actions.Add(action74)

        Dim action75 As New action_groupshapes_application(ResolverActionAttributes.None)
        _actions.Add(action75)

        ' hilolines at 76 sorts before hpagebreak at 77 because i comes before p. vpagebreak and
        ' vpagebreaks sit far away at 202 and 203 because only their first letter differs.
        Dim action76 As New action_hilolines_application(ResolverActionAttributes.None)
        _actions.Add(action76)

        Dim action77 As New action_hpagebreak_application(ResolverActionAttributes.None)
        _actions.Add(action77)

        Dim action78 As New action_hpagebreaks_application(ResolverActionAttributes.None)
        _actions.Add(action78)

        Dim action79 As New action_hyperlink_application(ResolverActionAttributes.None)
        _actions.Add(action79)

        Dim action80 As New action_hyperlinks_application(ResolverActionAttributes.None)
        _actions.Add(action80)

        Dim action81 As New action_icon_application(ResolverActionAttributes.None)
        _actions.Add(action81)

        Dim action82 As New action_iconset_application(ResolverActionAttributes.None)
        _actions.Add(action82)

        ' iconsetcondition at 83 sits between iconset at 82 and iconsets at 84. After the shared
        ' iconset prefix, c sorts before s.
        Dim action83 As New action_iconsetcondition_application(ResolverActionAttributes.None)
        _actions.Add(action83)

        Dim action84 As New action_iconsets_application(ResolverActionAttributes.None)
        _actions.Add(action84)

        Dim action85 As New action_interior_application(ResolverActionAttributes.None)
        _actions.Add(action85)

        ' interior at 85 is the last i entry. leaderlines at 86 opens the l entries, which run
        ' through listrows at 100, fifteen entries.
        Dim action86 As New action_leaderlines_application(ResolverActionAttributes.None)
        _actions.Add(action86)

        Dim action87 As New action_legend_application(ResolverActionAttributes.None)
        _actions.Add(action87)

        ' legendentries at 88 precedes legendentry at 89 for the same reason as customproperties
        ' and customproperty: the spellings part at i against y.
        Dim action88 As New action_legendentries_application(ResolverActionAttributes.None)
        _actions.Add(action88)

        Dim action89 As New action_legendentry_application(ResolverActionAttributes.None)
        _actions.Add(action89)

        Dim action90 As New action_legendkey_application(ResolverActionAttributes.None)
        _actions.Add(action90)

        Dim action91 As New action_lineargradient_application(ResolverActionAttributes.None)
        _actions.Add(action91)

        Dim action92 As New action_lineformat_application(ResolverActionAttributes.None)
        _actions.Add(action92)

        Dim action93 As New action_linkformat_application(ResolverActionAttributes.None)
        _actions.Add(action93)

        ' The list entries fill positions 94 to 100. listdataformat at 96 sits between listcolumns
        ' at 95 and listobject at 97, and listrow and listrows close the group.
        Dim action94 As New action_listcolumn_application(ResolverActionAttributes.None)
        _actions.Add(action94)

        Dim action95 As New action_listcolumns_application(ResolverActionAttributes.None)
        _actions.Add(action95)

        Dim action96 As New action_listdataformat_application(ResolverActionAttributes.None)
        _actions.Add(action96)

        Dim action97 As New action_listobject_application(ResolverActionAttributes.None)
        _actions.Add(action97)

        Dim action98 As New action_listobjects_application(ResolverActionAttributes.None)
        _actions.Add(action98)

        Dim action99 As New action_listrow_application(ResolverActionAttributes.None)
        _actions.Add(action99)

        Dim action100 As New action_listrows_application(ResolverActionAttributes.None)
        _actions.Add(action100)

        ' mailer, moduleview and multithreadedcalculation are the only m entries, at 101 to 103.
        ' name and names at 104 and 105 are the only n entries.
        Dim action101 As New action_mailer_application(ResolverActionAttributes.None)
        _actions.Add(action101)

        Dim action102 As New action_moduleview_application(ResolverActionAttributes.None)
        _actions.Add(action102)

        Dim action103 As New action_multithreadedcalculation_application(ResolverActionAttributes.None)
        _actions.Add(action103)

        Dim action104 As New action_name_application(ResolverActionAttributes.None)
        _actions.Add(action104)

        Dim action105 As New action_names_application(ResolverActionAttributes.None)
        _actions.Add(action105)

        Dim action106 As New action_odbcconnection_application(ResolverActionAttributes.None)
        _actions.Add(action106)

        Dim action107 As New action_odbcerror_application(ResolverActionAttributes.None)
        _actions.Add(action107)

        Dim action108 As New action_odbcerrors_application(ResolverActionAttributes.None)
        _actions.Add(action108)

        ' oledbconnection, oledberror and oledberrors at 109 to 111 come before oleformat at 112
        ' because d sorts before f after the shared ole prefix. oleobject and oleobjects follow at
        ' 113 and 114.
        Dim action109 As New action_oledbconnection_application(ResolverActionAttributes.None)
        _actions.Add(action109)

        Dim action110 As New action_oledberror_application(ResolverActionAttributes.None)
        _actions.Add(action110)

        Dim action111 As New action_oledberrors_application(ResolverActionAttributes.None)
        _actions.Add(action111)

        Dim action112 As New action_oleformat_application(ResolverActionAttributes.None)
        _actions.Add(action112)

        Dim action113 As New action_oleobject_application(ResolverActionAttributes.None)
        _actions.Add(action113)

        Dim action114 As New action_oleobjects_application(ResolverActionAttributes.None)
        _actions.Add(action114)

        ' outline at 115 is the last o entry. pagesetup at 116 opens the p entries, which run
        ' through publishobjects at 147, 32 entries.
        Dim action115 As New action_outline_application(ResolverActionAttributes.None)
        _actions.Add(action115)

        Dim action116 As New action_pagesetup_application(ResolverActionAttributes.None)
        _actions.Add(action116)

        Dim action117 As New action_pane_application(ResolverActionAttributes.None)
        _actions.Add(action117)

        Dim action118 As New action_panes_application(ResolverActionAttributes.None)
        _actions.Add(action118)

        Dim action119 As New action_parameter_application(ResolverActionAttributes.None)
        _actions.Add(action119)

        Dim action120 As New action_parameters_application(ResolverActionAttributes.None)
        _actions.Add(action120)

        Dim action121 As New action_phonetic_application(ResolverActionAttributes.None)
        _actions.Add(action121)

        Dim action122 As New action_phonetics_application(ResolverActionAttributes.None)
        _actions.Add(action122)

        Dim action123 As New action_pictureformat_application(ResolverActionAttributes.None)
        _actions.Add(action123)

        ' The pivot entries fill nineteen consecutive positions, pivotaxis at 124 through
        ' pivottables at 142. A new pivot name sorted into this run would raise the position of
        ' every following entry by one, including all entries after 142.
        Dim action124 As New action_pivotaxis_application(ResolverActionAttributes.None)
        _actions.Add(action124)

        Dim action125 As New action_pivotcache_application(ResolverActionAttributes.None)
        _actions.Add(action125)

        Dim action126 As New action_pivotcaches_application(ResolverActionAttributes.None)
        _actions.Add(action126)

        Dim action127 As New action_pivotcell_application(ResolverActionAttributes.None)
        _actions.Add(action127)

        Dim action128 As New action_pivotfield_application(ResolverActionAttributes.None)
        _actions.Add(action128)

        Dim action129 As New action_pivotfields_application(ResolverActionAttributes.None)
        _actions.Add(action129)

        Dim action130 As New action_pivotfilter_application(ResolverActionAttributes.None)
        _actions.Add(action130)

        Dim action131 As New action_pivotfilters_application(ResolverActionAttributes.None)
        _actions.Add(action131)

        Dim action132 As New action_pivotformula_application(ResolverActionAttributes.None)
        _actions.Add(action132)

        Dim action133 As New action_pivotformulas_application(ResolverActionAttributes.None)
        _actions.Add(action133)

        Dim action134 As New action_pivotitem_application(ResolverActionAttributes.None)
        _actions.Add(action134)

        ' pivotitemlist at 135 lies between pivotitem at 134 and pivotitems at 136. Once the
        ' pivotitem prefix is shared, l sorts before s.
        Dim action135 As New action_pivotitemlist_application(ResolverActionAttributes.None)
        _actions.Add(action135)

        Dim action136 As New action_pivotitems_application(ResolverActionAttributes.None)
        _actions.Add(action136)

        Dim action137 As New action_pivotlayout_application(ResolverActionAttributes.None)
        _actions.Add(action137)

        Dim action138 As New action_pivotline_application(ResolverActionAttributes.None)
        _actions.Add(action138)

        ' pivotlinecells at 139 likewise separates pivotline at 138 from pivotlines at 140,
        ' because c sorts before s.
        Dim action139 As New action_pivotlinecells_application(ResolverActionAttributes.None)
        _actions.Add(action139)

        Dim action140 As New action_pivotlines_application(ResolverActionAttributes.None)
        _actions.Add(action140)

        Dim action141 As New action_pivottable_application(ResolverActionAttributes.None)
        _actions.Add(action141)

        Dim action142 As New action_pivottables_application(ResolverActionAttributes.None)
        _actions.Add(action142)

        Dim action143 As New action_plotarea_application(ResolverActionAttributes.None)
        _actions.Add(action143)

        Dim action144 As New action_point_application(ResolverActionAttributes.None)
        _actions.Add(action144)

        Dim action145 As New action_points_application(ResolverActionAttributes.None)
        _actions.Add(action145)

        Dim action146 As New action_publishobject_application(ResolverActionAttributes.None)
        _actions.Add(action146)

        Dim action147 As New action_publishobjects_application(ResolverActionAttributes.None)
        _actions.Add(action147)

        ' querytable and querytables at 148 and 149 are the only q entries.
        Dim action148 As New action_querytable_application(ResolverActionAttributes.None)
        _actions.Add(action148)

        Dim action149 As New action_querytables_application(ResolverActionAttributes.None)
        _actions.Add(action149)

        ' range at 150 opens the r entries, which run through routingslip at 156, with ranges at
        ' 151 right after it. research at 155 follows rectangulargradient at 154 because c sorts
        ' before s.
        Dim action150 As New action_range_application(ResolverActionAttributes.None)
        _actions.Add(action150)

        Dim action151 As New action_ranges_application(ResolverActionAttributes.None)
        _actions.Add(action151)

        Dim action152 As New action_recentfile_application(ResolverActionAttributes.None)
        _actions.Add(action152)

        Dim action153 As New action_recentfiles_application(ResolverActionAttributes.None)
        _actions.Add(action153)

        Dim action154 As New action_rectangulargradient_application(ResolverActionAttributes.None)
        _actions.Add(action154)

        Dim action155 As New action_research_application(ResolverActionAttributes.None)
        _actions.Add(action155)

        Dim action156 As New action_routingslip_application(ResolverActionAttributes.None)
        _actions.Add(action156)

        Dim action157 As New action_scenario_application(ResolverActionAttributes.None)
        _actions.Add(action157)

        Dim action158 As New action_scenarios_application(ResolverActionAttributes.None)
        _actions.Add(action158)

        ' seriescollection at 160 shares the series prefix with series at 159 and serieslines at
        ' 161. It sorts between them because c comes before l.
        Dim action159 As New action_series_application(ResolverActionAttributes.None)
        _actions.Add(action159)

        Dim action160 As New action_seriescollection_application(ResolverActionAttributes.None)
        _actions.Add(action160)

        Dim action161 As New action_serieslines_application(ResolverActionAttributes.None)
        _actions.Add(action161)

        Dim action162 As New action_serverviewableitems_application(ResolverActionAttributes.None)
        _actions.Add(action162)

        Dim action163 As New action_shadowformat_application(ResolverActionAttributes.None)
        _actions.Add(action163)

        Dim action164 As New action_shape_application(ResolverActionAttributes.None)
        _actions.Add(action164)

        ' shape through shapes fill positions 164 to 168. shapenode, shapenodes and shaperange lie
        ' between shape and shapes, so that pair sits four positions apart.
        Dim action165 As New action_shapenode_application(ResolverActionAttributes.None)
        _actions.Add(action165)

        Dim action166 As New action_shapenodes_application(ResolverActionAttributes.None)
        _actions.Add(action166)

        Dim action167 As New action_shaperange_application(ResolverActionAttributes.None)
        _actions.Add(action167)

        Dim action168 As New action_shapes_application(ResolverActionAttributes.None)
        _actions.Add(action168)

        ' sheets at 169 has no singular sheet entry. sheetviews at 170 follows it because sheets
        ' is a prefix of sheetviews.
        Dim action169 As New action_sheets_application(ResolverActionAttributes.None)
        _actions.Add(action169)

        Dim action170 As New action_sheetviews_application(ResolverActionAttributes.None)
        _actions.Add(action170)

        ' The smarttag entries fill seven positions, 171 to 177. smarttags comes last, six places
        ' after smarttag, because action, options and recognizer all sort before s.
        Dim action171 As New action_smarttag_application(ResolverActionAttributes.None)
        _actions.Add(action171)

        Dim action172 As New action_smarttagaction_application(ResolverActionAttributes.None)
        _actions.Add(action172)

        Dim action173 As New action_smarttagactions_application(ResolverActionAttributes.None)
        _actions.Add(action173)

        Dim action174 As New action_smarttagoptions_application(ResolverActionAttributes.None)
        _actions.Add(action174)

        Dim action175 As New action_smarttagrecognizer_application(ResolverActionAttributes.None)
        _actions.Add(action175)

        Dim action176 As New action_smarttagrecognizers_application(ResolverActionAttributes.None)
        _actions.Add(action176)

        Dim action177 As New action_smarttags_application(ResolverActionAttributes.None)
        _actions.Add(action177)

        ' sort, sortfield and sortfields occupy 178 to 180. soundnote at 181 sorts after them
        ' because r comes before u.
        Dim action178 As New action_sort_application(ResolverActionAttributes.None)
        _actions.Add(action178)

        Dim action179 As New action_sortfield_application(ResolverActionAttributes.None)
        _actions.Add(action179)

        Dim action180 As New action_sortfields_application(ResolverActionAttributes.None)
        _actions.Add(action180)

        Dim action181 As New action_soundnote_application(ResolverActionAttributes.None)
        _actions.Add(action181)

        Dim action182 As New action_style_application(ResolverActionAttributes.None)
        _actions.Add(action182)

        Dim action183 As New action_styles_application(ResolverActionAttributes.None)
        _actions.Add(action183)

        ' tab at 184 opens the t entries, which run through trendlines at 197. tablestyle,
        ' tablestyleelement, tablestyleelements and tablestyles take 185 to 188, with tablestyles
        ' last because e sorts before s.
        Dim action184 As New action_tab_application(ResolverActionAttributes.None)
        _actions.Add(action184)

        Dim action185 As New action_tablestyle_application(ResolverActionAttributes.None)
        _actions.Add(action185)

        Dim action186 As New action_tablestyleelement_application(ResolverActionAttributes.None)
        _actions.Add(action186)

        Dim action187 As New action_tablestyleelements_application(ResolverActionAttributes.None)
        _actions.Add(action187)

        Dim action188 As New action_tablestyles_application(ResolverActionAttributes.None)
        _actions.Add(action188)

        Dim action189 As New action_texteffectformat_application(ResolverActionAttributes.None)
        _actions.Add(action189)

        Dim action190 As New action_textframe_application(ResolverActionAttributes.None)
        _actions.Add(action190)

        ' textframe and textframe2 are two distinct action types, and both are registered. Neither
        ' entry stands in for the other.
        Dim action191 As New action_textframe2_application(ResolverActionAttributes.None)
        _actions.Add(action191)

        ' threedformat at 192 comes after textframe2 at 191 because e sorts before h. It comes
        ' before ticklabels at 193 because h sorts before i.
        Dim action192 As New action_threedformat_application(ResolverActionAttributes.None)
        _actions.Add(action192)

        Dim action193 As New action_ticklabels_application(ResolverActionAttributes.None)
        _actions.Add(action193)

        ' top10 sorts by its letters first. Its o falls between the i of ticklabels and the r of
        ' treeviewcontrol, so it takes position 194.
        Dim action194 As New action_top10_application(ResolverActionAttributes.None)
        _actions.Add(action194)

        Dim action195 As New action_treeviewcontrol_application(ResolverActionAttributes.None)
        _actions.Add(action195)

        Dim action196 As New action_trendline_application(ResolverActionAttributes.None)
        _actions.Add(action196)

        Dim action197 As New action_trendlines_application(ResolverActionAttributes.None)
        _actions.Add(action197)

        ' uniquevalues, upbars and usedobjects are the only u entries, at 198 to 200. None of them
        ' has a singular counterpart in this method.
        Dim action198 As New action_uniquevalues_application(ResolverActionAttributes.None)
        _actions.Add(action198)

        Dim action199 As New action_upbars_application(ResolverActionAttributes.None)
        _actions.Add(action199)

        Dim action200 As New action_usedobjects_application(ResolverActionAttributes.None)
        _actions.Add(action200)

        ' validation, vpagebreak and vpagebreaks are the only v entries, at 201 to 203.
        Dim action201 As New action_validation_application(ResolverActionAttributes.None)
        _actions.Add(action201)

        Dim action202 As New action_vpagebreak_application(ResolverActionAttributes.None)
        _actions.Add(action202)

        Dim action203 As New action_vpagebreaks_application(ResolverActionAttributes.None)
        _actions.Add(action203)

        ' walls at 204 opens the w entries, which run through worksheetview at 216, thirteen
        ' entries.
        Dim action204 As New action_walls_application(ResolverActionAttributes.None)
        _actions.Add(action204)

        Dim action205 As New action_watch_application(ResolverActionAttributes.None)
        _actions.Add(action205)

        Dim action206 As New action_watches_application(ResolverActionAttributes.None)
        _actions.Add(action206)

        Dim action207 As New action_weboptions_application(ResolverActionAttributes.None)
        _actions.Add(action207)

        Dim action208 As New action_window_application(ResolverActionAttributes.None)
        _actions.Add(action208)

        Dim action209 As New action_windows_application(ResolverActionAttributes.None)
        _actions.Add(action209)

        ' workbookconnection sorts between workbook and workbooks, at 210 to 212, and
        ' worksheetfunction sorts between worksheet and worksheets. worksheetview follows
        ' worksheets at 216 because s sorts before v.
        Dim action210 As New action_workbook_application(ResolverActionAttributes.None)
        _actions.Add(action210)

        Dim action211 As New action_workbookconnection_application(ResolverActionAttributes.None)
        _actions.Add(action211)

        Dim action212 As New action_workbooks_application(ResolverActionAttributes.None)
        _actions.Add(action212)

        Dim action213 As New action_worksheet_application(ResolverActionAttributes.None)
        _actions.Add(action213)

        Dim action214 As New action_worksheetfunction_application(ResolverActionAttributes.None)
        _actions.Add(action214)

        Dim action215 As New action_worksheets_application(ResolverActionAttributes.None)
        _actions.Add(action215)

        Dim action216 As New action_worksheetview_application(ResolverActionAttributes.None)
        _actions.Add(action216)

        ' The x entries fill the last eight positions, 217 to 224: seven names with the xml prefix
        ' and then xpath.
        Dim action217 As New action_xmldatabinding_application(ResolverActionAttributes.None)
        _actions.Add(action217)

        Dim action218 As New action_xmlmap_application(ResolverActionAttributes.None)
        _actions.Add(action218)

        Dim action219 As New action_xmlmaps_application(ResolverActionAttributes.None)
        _actions.Add(action219)

        Dim action220 As New action_xmlnamespace_application(ResolverActionAttributes.None)
        _actions.Add(action220)

        Dim action221 As New action_xmlnamespaces_application(ResolverActionAttributes.None)
        _actions.Add(action221)

        ' xmlschema and xmlschemas at 222 and 223 are the last pair. After them only xpath
        ' remains, and it sorts after every xml name because p comes after m.
        Dim action222 As New action_xmlschema_application(ResolverActionAttributes.None)
        _actions.Add(action222)

        Dim action223 As New action_xmlschemas_application(ResolverActionAttributes.None)
        _actions.Add(action223)

        ' This is the last entry, index 224, which brings the total to 225. A type added after it
        ' would take index 225.
        Dim action224 As New action_xpath_application(ResolverActionAttributes.None)
        _actions.Add(action224)


    End Sub
End Class
