' Builds the argument metadata for the Add methods of Excel object-model collections and registers
' one action descriptor per collection in _actions. Every block follows the same steps. It
' constructs the action with 0 and creates one ElementResolverParameter per argument from a name,
' a type id and False. It appends each parameter to the action, then appends the finished action
' to _actions. The blocks run in alphabetical order of collection name, from add-ins to XML maps,
' so the 44 actions reach _actions in that order. Parameter names and their order follow the
' argument lists of the matching Excel Add methods.
Imports UIAOffice
Imports cyrevan.script.common

Partial Public Class AddResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only appends to _actions. It does not clear, reorder or check entries that are already
    ''' there, so anything present before the call stays as it was.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Each block declares its own action variable, typed to that block's action class, plus
        ' its own parameter variable. The parameter variable is overwritten after every Add. This
        ' does not disturb earlier entries, because each New creates a distinct
        ' ElementResolverParameter that the action has already been given.
        Dim a As action_addins_add, p As ElementResolverParameter
        a = New action_addins_add(0)
        ' Type ids separate fixed-type arguments from general ones. Here Filename takes StringType
        ' and CopyFile takes ObjectType. The rest of the file follows the same split: string,
        ' double, integer, boolean, range or Excel enumeration ids where the argument has a fixed
        ' type, and ObjectType where it takes a general object value.
        p = New ElementResolverParameter("Filename", StringType.Id, False)
        a.Add(p)
        p = New ElementResolverParameter("CopyFile", ObjectType.Id, False)
        a.Add(p)
        ' Registration comes last in every block, after the action's full parameter list has been
        ' added.
        _actions.Add(a)
        Dim a1 As action_alloweditranges_add, p1 As ElementResolverParameter
        ' Allowed edit ranges: the Range argument uses ExcelRangeType rather than ObjectType, so
        ' it is declared as a worksheet range, while Password stays a general object value.
        a1 = New action_alloweditranges_add(0)
        p1 = New ElementResolverParameter("Title", StringType.Id, False)
        a1.Add(p1)
        p1 = New ElementResolverParameter("Range", ExcelRangeType.Id, False)
        a1.Add(p1)
        p1 = New ElementResolverParameter("Password", ObjectType.Id, False)
        a1.Add(p1)
        _actions.Add(a1)
        Dim a2 As action_calculatedfields_add, p2 As ElementResolverParameter
        ' Calculated fields take Name, Formula and UseStandardFormula. Calculated items below use
        ' the identical list, but each is built separately, so editing one block does not change
        ' the other.
        a2 = New action_calculatedfields_add(0)
        p2 = New ElementResolverParameter("Name", StringType.Id, False)
        a2.Add(p2)
        p2 = New ElementResolverParameter("Formula", StringType.Id, False)
        a2.Add(p2)
        p2 = New ElementResolverParameter("UseStandardFormula", ObjectType.Id, False)
        a2.Add(p2)
        _actions.Add(a2)
        Dim a3 As action_calculateditems_add, p3 As ElementResolverParameter
        ' Same three arguments as calculated fields, registered under the calculated-items action
        ' class.
        a3 = New action_calculateditems_add(0)
        p3 = New ElementResolverParameter("Name", StringType.Id, False)
        a3.Add(p3)
        p3 = New ElementResolverParameter("Formula", StringType.Id, False)
        a3.Add(p3)
        p3 = New ElementResolverParameter("UseStandardFormula", ObjectType.Id, False)
        a3.Add(p3)
        _actions.Add(a3)
        Dim a4 As action_calculatedmembers_add, p4 As ElementResolverParameter
        ' Calculated members add SolveOrder and Type after Name and Formula. Both extra arguments
        ' are typed ObjectType, so no enumeration type constrains Type here.
        a4 = New action_calculatedmembers_add(0)
        p4 = New ElementResolverParameter("Name", StringType.Id, False)
        a4.Add(p4)
        p4 = New ElementResolverParameter("Formula", StringType.Id, False)
        a4.Add(p4)
        p4 = New ElementResolverParameter("SolveOrder", ObjectType.Id, False)
        a4.Add(p4)
        p4 = New ElementResolverParameter("Type", ObjectType.Id, False)
        a4.Add(p4)
        _actions.Add(a4)
        Dim a5 As action_chartobjects_add, p5 As ElementResolverParameter
        ' Chart objects take four DoubleType arguments for position and size. The OLE objects
        ' block further down uses the same four names but types them as ObjectType, so the two
        ' must not be assumed interchangeable.
        a5 = New action_chartobjects_add(0)
        p5 = New ElementResolverParameter("Left", DoubleType.Id, False)
        a5.Add(p5)
        p5 = New ElementResolverParameter("Top", DoubleType.Id, False)
        a5.Add(p5)
        p5 = New ElementResolverParameter("Width", DoubleType.Id, False)
        a5.Add(p5)
        p5 = New ElementResolverParameter("Height", DoubleType.Id, False)
        a5.Add(p5)
        _actions.Add(a5)
        Dim a6 As action_charts_add, p6 As ElementResolverParameter
        ' Charts take Before, After and Count, all ObjectType. This is the same shape as sheets
        ' and worksheets, but without the trailing Type argument those two carry.
        a6 = New action_charts_add(0)
        p6 = New ElementResolverParameter("Before", ObjectType.Id, False)
        a6.Add(p6)
        p6 = New ElementResolverParameter("After", ObjectType.Id, False)
        a6.Add(p6)
        p6 = New ElementResolverParameter("Count", ObjectType.Id, False)
        a6.Add(p6)
        _actions.Add(a6)
        Dim a7 As action_colorstops_add, p7 As ElementResolverParameter
        ' Color stops have a single DoubleType argument, Position, making this one of the shortest
        ' descriptors in the method.
        a7 = New action_colorstops_add(0)
        p7 = New ElementResolverParameter("Position", DoubleType.Id, False)
        a7.Add(p7)
        _actions.Add(a7)
        Dim a8 As action_connections_add, p8 As ElementResolverParameter
        ' Connections take five arguments. Name and Description are strings; the rest are general
        ' objects, with lCmdtype kept exactly as spelled in Excel's argument list.
        a8 = New action_connections_add(0)
        p8 = New ElementResolverParameter("Name", StringType.Id, False)
        a8.Add(p8)
        p8 = New ElementResolverParameter("Description", StringType.Id, False)
        a8.Add(p8)
        p8 = New ElementResolverParameter("ConnectionString", ObjectType.Id, False)
        a8.Add(p8)
        p8 = New ElementResolverParameter("CommandText", ObjectType.Id, False)
        a8.Add(p8)
        p8 = New ElementResolverParameter("lCmdtype", ObjectType.Id, False)
        a8.Add(p8)
        _actions.Add(a8)
        Dim a9 As action_customproperties_add, p9 As ElementResolverParameter
        ' Custom properties pair a string Name with a Value typed ObjectType, so the value is not
        ' restricted to text.
        a9 = New action_customproperties_add(0)
        p9 = New ElementResolverParameter("Name", StringType.Id, False)
        a9.Add(p9)
        p9 = New ElementResolverParameter("Value", ObjectType.Id, False)
        a9.Add(p9)
        _actions.Add(a9)
        Dim a10 As action_customviews_add, p10 As ElementResolverParameter
        ' Custom views take a string ViewName followed by PrintSettings and RowColSettings as
        ' general object values.
        a10 = New action_customviews_add(0)
        p10 = New ElementResolverParameter("ViewName", StringType.Id, False)
        a10.Add(p10)
        p10 = New ElementResolverParameter("PrintSettings", ObjectType.Id, False)
        a10.Add(p10)
        p10 = New ElementResolverParameter("RowColSettings", ObjectType.Id, False)
        a10.Add(p10)
        _actions.Add(a10)
        Dim a11 As action_formatconditions_add, p11 As ElementResolverParameter
        a11 = New action_formatconditions_add(0)
        ' Format conditions carry eight arguments. Only Type uses an enumeration type id
        ' (ExcelXlFormatConditionTypeType); the remaining seven, from Operator to ScopeType, are
        ' ObjectType, so any operator values are not tied to an enumeration here.
        p11 = New ElementResolverParameter("Type", ExcelXlFormatConditionTypeType.Id, False)
        a11.Add(p11)
        p11 = New ElementResolverParameter("Operator", ObjectType.Id, False)
        a11.Add(p11)
        p11 = New ElementResolverParameter("Formula1", ObjectType.Id, False)
        a11.Add(p11)
        p11 = New ElementResolverParameter("Formula2", ObjectType.Id, False)
        a11.Add(p11)
        p11 = New ElementResolverParameter("String", ObjectType.Id, False)
        a11.Add(p11)
        p11 = New ElementResolverParameter("TextOperator", ObjectType.Id, False)
        a11.Add(p11)
        p11 = New ElementResolverParameter("DateOperator", ObjectType.Id, False)
        a11.Add(p11)
        p11 = New ElementResolverParameter("ScopeType", ObjectType.Id, False)
        a11.Add(p11)
        _actions.Add(a11)
        Dim a12 As action_hpagebreaks_add, p12 As ElementResolverParameter
        ' Horizontal page breaks take a single Before argument. The vertical page breaks block
        ' near the end is built the same way.
        a12 = New action_hpagebreaks_add(0)
        p12 = New ElementResolverParameter("Before", ObjectType.Id, False)
        a12.Add(p12)
        _actions.Add(a12)
        Dim a13 As action_hyperlinks_add, p13 As ElementResolverParameter
        ' Hyperlinks put Anchor first as a general object and Address second as a string. The
        ' remaining three display-related arguments are ObjectType.
        a13 = New action_hyperlinks_add(0)
        p13 = New ElementResolverParameter("Anchor", ObjectType.Id, False)
        a13.Add(p13)
        p13 = New ElementResolverParameter("Address", StringType.Id, False)
        a13.Add(p13)
        p13 = New ElementResolverParameter("SubAddress", ObjectType.Id, False)
        a13.Add(p13)
        p13 = New ElementResolverParameter("ScreenTip", ObjectType.Id, False)
        a13.Add(p13)
        p13 = New ElementResolverParameter("TextToDisplay", ObjectType.Id, False)
        a13.Add(p13)
        _actions.Add(a13)
        Dim a14 As action_listcolumns_add, p14 As ElementResolverParameter
        ' List columns take only Position. List rows below add AlwaysInsert after the same
        ' Position argument.
        a14 = New action_listcolumns_add(0)
        p14 = New ElementResolverParameter("Position", ObjectType.Id, False)
        a14.Add(p14)
        _actions.Add(a14)
        Dim a15 As action_listobjects_add, p15 As ElementResolverParameter
        ' List objects use two enumeration ids: SourceType and XlListObjectHasHeaders (a
        ' yes/no/guess enumeration). Destination is ObjectType here, unlike the range-typed
        ' Destination of query tables.
        a15 = New action_listobjects_add(0)
        p15 = New ElementResolverParameter("SourceType", ExcelXlListObjectSourceTypeType.Id, False)
        a15.Add(p15)
        p15 = New ElementResolverParameter("Source", ObjectType.Id, False)
        a15.Add(p15)
        p15 = New ElementResolverParameter("LinkSource", ObjectType.Id, False)
        a15.Add(p15)
        p15 = New ElementResolverParameter("XlListObjectHasHeaders", ExcelXlYesNoGuessType.Id, False)
        a15.Add(p15)
        p15 = New ElementResolverParameter("Destination", ObjectType.Id, False)
        a15.Add(p15)
        p15 = New ElementResolverParameter("TableStyleName", ObjectType.Id, False)
        a15.Add(p15)
        _actions.Add(a15)
        Dim a16 As action_listrows_add, p16 As ElementResolverParameter
        ' List rows: Position then AlwaysInsert, both general object values.
        a16 = New action_listrows_add(0)
        p16 = New ElementResolverParameter("Position", ObjectType.Id, False)
        a16.Add(p16)
        p16 = New ElementResolverParameter("AlwaysInsert", ObjectType.Id, False)
        a16.Add(p16)
        _actions.Add(a16)
        Dim a17 As action_names_add, p17 As ElementResolverParameter
        ' Names take eleven arguments, all ObjectType, covering the plain, local and R1C1 forms of
        ' the name and its reference. Together with OLE objects this is the longest list in the
        ' method.
        a17 = New action_names_add(0)
        p17 = New ElementResolverParameter("Name", ObjectType.Id, False)
        a17.Add(p17)
        p17 = New ElementResolverParameter("RefersTo", ObjectType.Id, False)
        a17.Add(p17)
        p17 = New ElementResolverParameter("Visible", ObjectType.Id, False)
        a17.Add(p17)
        p17 = New ElementResolverParameter("MacroType", ObjectType.Id, False)
        a17.Add(p17)
        p17 = New ElementResolverParameter("ShortcutKey", ObjectType.Id, False)
        a17.Add(p17)
        p17 = New ElementResolverParameter("Category", ObjectType.Id, False)
        a17.Add(p17)
        p17 = New ElementResolverParameter("NameLocal", ObjectType.Id, False)
        a17.Add(p17)
        p17 = New ElementResolverParameter("RefersToLocal", ObjectType.Id, False)
        a17.Add(p17)
        p17 = New ElementResolverParameter("CategoryLocal", ObjectType.Id, False)
        a17.Add(p17)
        p17 = New ElementResolverParameter("RefersToR1C1", ObjectType.Id, False)
        a17.Add(p17)
        p17 = New ElementResolverParameter("RefersToR1C1Local", ObjectType.Id, False)
        a17.Add(p17)
        _actions.Add(a17)
        Dim a18 As action_oleobjects_add, p18 As ElementResolverParameter
        ' OLE objects also take eleven arguments, all ObjectType. This includes Left, Top, Width
        ' and Height, which chart objects type as DoubleType.
        a18 = New action_oleobjects_add(0)
        p18 = New ElementResolverParameter("ClassType", ObjectType.Id, False)
        a18.Add(p18)
        p18 = New ElementResolverParameter("Filename", ObjectType.Id, False)
        a18.Add(p18)
        p18 = New ElementResolverParameter("Link", ObjectType.Id, False)
        a18.Add(p18)
        p18 = New ElementResolverParameter("DisplayAsIcon", ObjectType.Id, False)
        a18.Add(p18)
        p18 = New ElementResolverParameter("IconFileName", ObjectType.Id, False)
        a18.Add(p18)
        p18 = New ElementResolverParameter("IconIndex", ObjectType.Id, False)
        a18.Add(p18)
        p18 = New ElementResolverParameter("IconLabel", ObjectType.Id, False)
        a18.Add(p18)
        p18 = New ElementResolverParameter("Left", ObjectType.Id, False)
        a18.Add(p18)
        p18 = New ElementResolverParameter("Top", ObjectType.Id, False)
        a18.Add(p18)
        p18 = New ElementResolverParameter("Width", ObjectType.Id, False)
        a18.Add(p18)
        p18 = New ElementResolverParameter("Height", ObjectType.Id, False)
        a18.Add(p18)
        _actions.Add(a18)
        Dim a19 As action_parameters_add, p19 As ElementResolverParameter
        ' Query-table parameters take a string Name and an iDataType typed ObjectType, with
        ' iDataType kept as spelled in Excel's argument list.
        a19 = New action_parameters_add(0)
        p19 = New ElementResolverParameter("Name", StringType.Id, False)
        a19.Add(p19)
        p19 = New ElementResolverParameter("iDataType", ObjectType.Id, False)
        a19.Add(p19)
        _actions.Add(a19)
        Dim a20 As action_phonetics_add, p20 As ElementResolverParameter
        ' Phonetics are the only descriptor using IntegerType: Start and Length are integers,
        ' followed by a string Text.
        a20 = New action_phonetics_add(0)
        p20 = New ElementResolverParameter("Start", IntegerType.Id, False)
        a20.Add(p20)
        p20 = New ElementResolverParameter("Length", IntegerType.Id, False)
        a20.Add(p20)
        p20 = New ElementResolverParameter("Text", StringType.Id, False)
        a20.Add(p20)
        _actions.Add(a20)
        Dim a21 As action_pivotfilters_add, p21 As ElementResolverParameter
        ' Pivot filters take eight arguments. Type uses the ExcelXlPivotFilterTypeType id, and the
        ' other seven, from DataField to MemberPropertyField, are general objects.
        a21 = New action_pivotfilters_add(0)
        p21 = New ElementResolverParameter("Type", ExcelXlPivotFilterTypeType.Id, False)
        a21.Add(p21)
        p21 = New ElementResolverParameter("DataField", ObjectType.Id, False)
        a21.Add(p21)
        p21 = New ElementResolverParameter("Value1", ObjectType.Id, False)
        a21.Add(p21)
        p21 = New ElementResolverParameter("Value2", ObjectType.Id, False)
        a21.Add(p21)
        p21 = New ElementResolverParameter("Order", ObjectType.Id, False)
        a21.Add(p21)
        p21 = New ElementResolverParameter("Name", ObjectType.Id, False)
        a21.Add(p21)
        p21 = New ElementResolverParameter("Description", ObjectType.Id, False)
        a21.Add(p21)
        p21 = New ElementResolverParameter("MemberPropertyField", ObjectType.Id, False)
        a21.Add(p21)
        _actions.Add(a21)
        Dim a22 As action_pivotformulas_add, p22 As ElementResolverParameter
        ' Pivot formulas take a string Formula and a UseStandardFormula object, without the Name
        ' argument that calculated fields and items carry.
        a22 = New action_pivotformulas_add(0)
        p22 = New ElementResolverParameter("Formula", StringType.Id, False)
        a22.Add(p22)
        p22 = New ElementResolverParameter("UseStandardFormula", ObjectType.Id, False)
        a22.Add(p22)
        _actions.Add(a22)
        Dim a23 As action_pivotitems_add, p23 As ElementResolverParameter
        ' Pivot items take a single string Name.
        a23 = New action_pivotitems_add(0)
        p23 = New ElementResolverParameter("Name", StringType.Id, False)
        a23.Add(p23)
        _actions.Add(a23)
        Dim a24 As action_pivottables_add, p24 As ElementResolverParameter
        ' Pivot tables type their first argument with ExcelPivotCacheType, so the cache is
        ' declared as a specific Excel object. TableDestination, TableName, ReadData and
        ' DefaultVersion are ObjectType.
        a24 = New action_pivottables_add(0)
        p24 = New ElementResolverParameter("PivotCache", ExcelPivotCacheType.Id, False)
        a24.Add(p24)
        p24 = New ElementResolverParameter("TableDestination", ObjectType.Id, False)
        a24.Add(p24)
        p24 = New ElementResolverParameter("TableName", ObjectType.Id, False)
        a24.Add(p24)
        p24 = New ElementResolverParameter("ReadData", ObjectType.Id, False)
        a24.Add(p24)
        p24 = New ElementResolverParameter("DefaultVersion", ObjectType.Id, False)
        a24.Add(p24)
        _actions.Add(a24)
        Dim a25 As action_publishobjects_add, p25 As ElementResolverParameter
        ' Publish objects start with SourceType as an enumeration and Filename as a string. The
        ' five remaining arguments, Sheet through Title, are ObjectType.
        a25 = New action_publishobjects_add(0)
        p25 = New ElementResolverParameter("SourceType", ExcelXlSourceTypeType.Id, False)
        a25.Add(p25)
        p25 = New ElementResolverParameter("Filename", StringType.Id, False)
        a25.Add(p25)
        p25 = New ElementResolverParameter("Sheet", ObjectType.Id, False)
        a25.Add(p25)
        p25 = New ElementResolverParameter("Source", ObjectType.Id, False)
        a25.Add(p25)
        p25 = New ElementResolverParameter("HtmlType", ObjectType.Id, False)
        a25.Add(p25)
        p25 = New ElementResolverParameter("DivID", ObjectType.Id, False)
        a25.Add(p25)
        p25 = New ElementResolverParameter("Title", ObjectType.Id, False)
        a25.Add(p25)
        _actions.Add(a25)
        Dim a26 As action_querytables_add, p26 As ElementResolverParameter
        ' Query tables take Connection and Sql as general objects but type Destination as
        ' ExcelRangeType, placing the range-typed argument between the two.
        a26 = New action_querytables_add(0)
        p26 = New ElementResolverParameter("Connection", ObjectType.Id, False)
        a26.Add(p26)
        p26 = New ElementResolverParameter("Destination", ExcelRangeType.Id, False)
        a26.Add(p26)
        p26 = New ElementResolverParameter("Sql", ObjectType.Id, False)
        a26.Add(p26)
        _actions.Add(a26)
        Dim a27 As action_recentfiles_add, p27 As ElementResolverParameter
        ' Recent files take a single string Name.
        a27 = New action_recentfiles_add(0)
        p27 = New ElementResolverParameter("Name", StringType.Id, False)
        a27.Add(p27)
        _actions.Add(a27)
        Dim a28 As action_scenarios_add, p28 As ElementResolverParameter
        ' Scenarios take a string Name followed by five general object arguments: ChangingCells,
        ' Values, Comment, Locked and Hidden.
        a28 = New action_scenarios_add(0)
        p28 = New ElementResolverParameter("Name", StringType.Id, False)
        a28.Add(p28)
        p28 = New ElementResolverParameter("ChangingCells", ObjectType.Id, False)
        a28.Add(p28)
        p28 = New ElementResolverParameter("Values", ObjectType.Id, False)
        a28.Add(p28)
        p28 = New ElementResolverParameter("Comment", ObjectType.Id, False)
        a28.Add(p28)
        p28 = New ElementResolverParameter("Locked", ObjectType.Id, False)
        a28.Add(p28)
        p28 = New ElementResolverParameter("Hidden", ObjectType.Id, False)
        a28.Add(p28)
        _actions.Add(a28)
        Dim a29 As action_seriescollection_add, p29 As ElementResolverParameter
        ' Series collection registers five entries, with Source first and Replace last, all typed
        ' ObjectType.
        a29 = New action_seriescollection_add(0)
        p29 = New ElementResolverParameter("Source", ObjectType.Id, False)
        a29.Add(p29)
        p29 = New ElementResolverParameter("", ObjectType.Id, False)
        a29.Add(p29)
        p29 = New ElementResolverParameter("SeriesLabels", ObjectType.Id, False)
        a29.Add(p29)
        p29 = New ElementResolverParameter("CategoryLabels", ObjectType.Id, False)
        a29.Add(p29)
        p29 = New ElementResolverParameter("Replace", ObjectType.Id, False)
        a29.Add(p29)
        _actions.Add(a29)
        Dim a30 As action_serverviewableitems_add, p30 As ElementResolverParameter
        ' Server viewable items take a single Obj argument as a general object.
        a30 = New action_serverviewableitems_add(0)
        p30 = New ElementResolverParameter("Obj", ObjectType.Id, False)
        a30.Add(p30)
        _actions.Add(a30)
        Dim a31 As action_sheets_add, p31 As ElementResolverParameter
        ' Sheets take Before, After, Count and Type, all ObjectType. The worksheets block further
        ' down repeats this list exactly.
        a31 = New action_sheets_add(0)
        p31 = New ElementResolverParameter("Before", ObjectType.Id, False)
        a31.Add(p31)
        p31 = New ElementResolverParameter("After", ObjectType.Id, False)
        a31.Add(p31)
        p31 = New ElementResolverParameter("Count", ObjectType.Id, False)
        a31.Add(p31)
        p31 = New ElementResolverParameter("Type", ObjectType.Id, False)
        a31.Add(p31)
        _actions.Add(a31)
        Dim a32 As action_smarttags_add, p32 As ElementResolverParameter
        ' Smart tags take one string argument, SmartTagType.
        a32 = New action_smarttags_add(0)
        p32 = New ElementResolverParameter("SmartTagType", StringType.Id, False)
        a32.Add(p32)
        _actions.Add(a32)
        Dim a33 As action_sortfields_add, p33 As ElementResolverParameter
        ' Sort fields type Key as ExcelRangeType. SortOn, Order, CustomOrder and DataOption stay
        ' general objects.
        a33 = New action_sortfields_add(0)
        p33 = New ElementResolverParameter("Key", ExcelRangeType.Id, False)
        a33.Add(p33)
        p33 = New ElementResolverParameter("SortOn", ObjectType.Id, False)
        a33.Add(p33)
        p33 = New ElementResolverParameter("Order", ObjectType.Id, False)
        a33.Add(p33)
        p33 = New ElementResolverParameter("CustomOrder", ObjectType.Id, False)
        a33.Add(p33)
        p33 = New ElementResolverParameter("DataOption", ObjectType.Id, False)
        a33.Add(p33)
        _actions.Add(a33)
        Dim a34 As action_styles_add, p34 As ElementResolverParameter
        ' Styles take a string Name and a BasedOn argument typed ObjectType.
        a34 = New action_styles_add(0)
        p34 = New ElementResolverParameter("Name", StringType.Id, False)
        a34.Add(p34)
        p34 = New ElementResolverParameter("BasedOn", ObjectType.Id, False)
        a34.Add(p34)
        _actions.Add(a34)
        Dim a35 As action_tablestyles_add, p35 As ElementResolverParameter
        ' Table styles take one string argument, TableStyleName. The list objects block also has a
        ' TableStyleName, but there it is ObjectType.
        a35 = New action_tablestyles_add(0)
        p35 = New ElementResolverParameter("TableStyleName", StringType.Id, False)
        a35.Add(p35)
        _actions.Add(a35)
        Dim a36 As action_trendlines_add, p36 As ElementResolverParameter
        ' Trendlines take nine arguments. Type uses the ExcelXlTrendlineTypeType enumeration id,
        ' and the rest, Order through Name, are general objects.
        a36 = New action_trendlines_add(0)
        p36 = New ElementResolverParameter("Type", ExcelXlTrendlineTypeType.Id, False)
        a36.Add(p36)
        p36 = New ElementResolverParameter("Order", ObjectType.Id, False)
        a36.Add(p36)
        p36 = New ElementResolverParameter("Period", ObjectType.Id, False)
        a36.Add(p36)
        p36 = New ElementResolverParameter("Forward", ObjectType.Id, False)
        a36.Add(p36)
        p36 = New ElementResolverParameter("Backward", ObjectType.Id, False)
        a36.Add(p36)
        p36 = New ElementResolverParameter("Intercept", ObjectType.Id, False)
        a36.Add(p36)
        p36 = New ElementResolverParameter("DisplayEquation", ObjectType.Id, False)
        a36.Add(p36)
        p36 = New ElementResolverParameter("DisplayRSquared", ObjectType.Id, False)
        a36.Add(p36)
        p36 = New ElementResolverParameter("Name", ObjectType.Id, False)
        a36.Add(p36)
        _actions.Add(a36)
        Dim a37 As action_useraccesslist_add, p37 As ElementResolverParameter
        ' User access lists are the only descriptor using BooleanType: AllowEdit is a boolean
        ' after a string Name.
        a37 = New action_useraccesslist_add(0)
        p37 = New ElementResolverParameter("Name", StringType.Id, False)
        a37.Add(p37)
        p37 = New ElementResolverParameter("AllowEdit", BooleanType.Id, False)
        a37.Add(p37)
        _actions.Add(a37)
        Dim a38 As action_validation_add, p38 As ElementResolverParameter
        ' Validation uses the ExcelXlDVTypeType enumeration for Type. AlertStyle, Operator,
        ' Formula1 and Formula2 follow as ObjectType.
        a38 = New action_validation_add(0)
        p38 = New ElementResolverParameter("Type", ExcelXlDVTypeType.Id, False)
        a38.Add(p38)
        p38 = New ElementResolverParameter("AlertStyle", ObjectType.Id, False)
        a38.Add(p38)
        p38 = New ElementResolverParameter("Operator", ObjectType.Id, False)
        a38.Add(p38)
        p38 = New ElementResolverParameter("Formula1", ObjectType.Id, False)
        a38.Add(p38)
        p38 = New ElementResolverParameter("Formula2", ObjectType.Id, False)
        a38.Add(p38)
        _actions.Add(a38)
        Dim a39 As action_vpagebreaks_add, p39 As ElementResolverParameter
        ' Vertical page breaks mirror horizontal page breaks, with one Before argument typed
        ' ObjectType.
        a39 = New action_vpagebreaks_add(0)
        p39 = New ElementResolverParameter("Before", ObjectType.Id, False)
        a39.Add(p39)
        _actions.Add(a39)
        Dim a40 As action_watches_add, p40 As ElementResolverParameter
        ' Watches take a single Source argument as a general object.
        a40 = New action_watches_add(0)
        p40 = New ElementResolverParameter("Source", ObjectType.Id, False)
        a40.Add(p40)
        _actions.Add(a40)
        Dim a41 As action_workbooks_add, p41 As ElementResolverParameter
        ' Workbooks take a single Template argument as a general object.
        a41 = New action_workbooks_add(0)
        p41 = New ElementResolverParameter("Template", ObjectType.Id, False)
        a41.Add(p41)
        _actions.Add(a41)
        Dim a42 As action_worksheets_add, p42 As ElementResolverParameter
        ' Worksheets repeat the sheets list: Before, After, Count and Type, all ObjectType.
        a42 = New action_worksheets_add(0)
        p42 = New ElementResolverParameter("Before", ObjectType.Id, False)
        a42.Add(p42)
        p42 = New ElementResolverParameter("After", ObjectType.Id, False)
        a42.Add(p42)
        p42 = New ElementResolverParameter("Count", ObjectType.Id, False)
        a42.Add(p42)
        p42 = New ElementResolverParameter("Type", ObjectType.Id, False)
        a42.Add(p42)
        _actions.Add(a42)
        Dim a43 As action_xmlmaps_add, p43 As ElementResolverParameter
        ' XML maps are the last descriptor registered, so they end _actions. Schema is a string
        ' and RootElementName a general object.
        a43 = New action_xmlmaps_add(0)
        p43 = New ElementResolverParameter("Schema", StringType.Id, False)
        a43.Add(p43)
        p43 = New ElementResolverParameter("RootElementName", ObjectType.Id, False)
        a43.Add(p43)
        _actions.Add(a43)
    End Sub


End Class
