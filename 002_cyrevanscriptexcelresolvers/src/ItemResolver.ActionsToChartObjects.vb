' Gives script access to single elements of Excel collection wrappers by index or key. The
' resolver lists the collection type ids it accepts and the element type ids it can produce, and
' each nested action covers one collection type. An action's CanHandle looks at the type id of the
' previous accessor step's result. Its Execute calls Item on that step's object with the parsed
' parameter, wraps what comes back in the matching result type, and marks the accessor resolved.
' The previous step must therefore already hold a result. The adjustments action also handles
' assignment, and the axes action also accepts a second index.
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.excel.SystemContext
Imports cyrevan.uia.office.wrappers.excel
Imports System.ComponentModel.Composition

Partial Public Class ItemResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Display name of the resolver; the machine-readable identifier is carried separately by Id
    ''' and TypeId below.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Item"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joined with string + into one comma-separated value, with a comma between entries
            ' and none after the last. Each action shown here checks the previous result for one
            ' of these collection ids, so an action added without listing its collection id here
            ' leaves this list out of step with the actions.
            Return ExcelActionsType.Id + "," _
            + ExcelAddInsType.Id + "," _
            + ExcelAdjustmentsType.Id + "," _
            + ExcelAllowEditRangesType.Id + "," _
            + ExcelAreasType.Id + "," _
            + ExcelAxesType.Id + "," _
            + ExcelBordersType.Id + "," _
            + ExcelCalculatedFieldsType.Id + "," _
            + ExcelCalculatedItemsType.Id + "," _
            + ExcelCalculatedMembersType.Id + "," _
            + ExcelChartGroupsType.Id + "," _
            + ExcelChartObjectsType.Id + "," _
            + ExcelChartsType.Id + "," _
            + ExcelColorScaleCriteriaType.Id + "," _
            + ExcelColorStopsType.Id + "," _
            + ExcelCommentsType.Id + "," _
            + ExcelConnectionsType.Id + "," _
            + ExcelCubeFieldsType.Id + "," _
            + ExcelCustomPropertiesType.Id + "," _
            + ExcelCustomViewsType.Id + "," _
            + ExcelDataLabelsType.Id + "," _
            + ExcelDialogsType.Id + "," _
            + ExcelErrorsType.Id + "," _
            + ExcelFiltersType.Id + "," _
            + ExcelFormatConditionsType.Id + "," _
            + ExcelGroupShapesType.Id + "," _
            + ExcelHPageBreaksType.Id + "," _
            + ExcelHyperlinksType.Id + "," _
            + ExcelIconCriteriaType.Id + "," _
            + ExcelIconSetType.Id + "," _
            + ExcelIconSetsType.Id + "," _
            + ExcelLegendEntriesType.Id + "," _
            + ExcelListColumnsType.Id + "," _
            + ExcelListObjectsType.Id + "," _
            + ExcelListRowsType.Id + "," _
            + ExcelNamesType.Id + "," _
            + ExcelODBCErrorsType.Id + "," _
            + ExcelOLEDBErrorsType.Id + "," _
            + ExcelOLEObjectsType.Id + "," _
            + ExcelPagesType.Id + "," _
            + ExcelPanesType.Id + "," _
            + ExcelParametersType.Id + "," _
            + ExcelPhoneticsType.Id + "," _
            + ExcelPivotCachesType.Id + "," _
            + ExcelPivotFieldsType.Id + "," _
            + ExcelPivotFiltersType.Id + "," _
            + ExcelPivotFormulasType.Id + "," _
            + ExcelPivotItemListType.Id + "," _
            + ExcelPivotItemsType.Id + "," _
            + ExcelPivotLineCellsType.Id + "," _
            + ExcelPivotLinesType.Id + "," _
            + ExcelPivotTablesType.Id + "," _
            + ExcelPointsType.Id + "," _
            + ExcelPublishObjectsType.Id + "," _
            + ExcelQueryTablesType.Id + "," _
            + ExcelRangeType.Id + "," _
            + ExcelRangesType.Id + "," _
            + ExcelRecentFilesType.Id + "," _
            + ExcelScenariosType.Id + "," _
            + ExcelSeriesCollectionType.Id + "," _
            + ExcelServerViewableItemsType.Id + "," _
            + ExcelShapeNodesType.Id + "," _
            + ExcelShapeRangeType.Id + "," _
            + ExcelShapesType.Id + "," _
            + ExcelSheetsType.Id + "," _
            + ExcelSheetViewsType.Id + "," _
            + ExcelSmartTagActionsType.Id + "," _
            + ExcelSmartTagRecognizersType.Id + "," _
            + ExcelSortFieldsType.Id + "," _
            + ExcelStylesType.Id + "," _
            + ExcelTableStyleElementsType.Id + "," _
            + ExcelTableStylesType.Id + "," _
            + ExcelTrendlinesType.Id + "," _
            + ExcelUsedObjectsType.Id + "," _
            + ExcelUserAccessListType.Id + "," _
            + ExcelVPageBreaksType.Id + "," _
            + ExcelWatchesType.Id + "," _
            + ExcelWindowsType.Id + "," _
            + ExcelWorkbooksType.Id + "," _
            + ExcelWorksheetsType.Id + "," _
            + ExcelXmlMapsType.Id + "," _
            + ExcelXmlNamespacesType.Id + "," _
            + ExcelXmlSchemasType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The element type ids the actions produce, joined the same way. The entries do not
            ' pair one-to-one with SubjectTypeIds. Some collections yield a type that is not their
            ' plain singular: calculated fields yield pivot fields, calculated items yield pivot
            ' items, areas yield ranges, and adjustments yield plain doubles. DoubleType and
            ' ObjectType are written with their full common-namespace qualifier.
            Return ExcelActionType.Id + "," _
            + ExcelAddInType.Id + "," _
            + cyrevan.script.common.DoubleType.Id + "," _
            + ExcelAllowEditRangeType.Id + "," _
            + ExcelRangeType.Id + "," _
            + ExcelAxisType.Id + "," _
            + ExcelBorderType.Id + "," _
            + ExcelPivotFieldType.Id + "," _
            + ExcelPivotItemType.Id + "," _
            + ExcelCalculatedMemberType.Id + "," _
            + ExcelChartGroupType.Id + "," _
            + cyrevan.script.common.ObjectType.Id + "," _
            + ExcelColorScaleCriterionType.Id + "," _
            + ExcelColorStopType.Id + "," _
            + ExcelCommentType.Id + "," _
            + ExcelWorkbookConnectionType.Id + "," _
            + ExcelCubeFieldType.Id + "," _
            + ExcelCustomPropertyType.Id + "," _
            + ExcelCustomViewType.Id + "," _
            + ExcelDataLabelType.Id + "," _
            + ExcelDialogType.Id + "," _
            + ExcelErrorType.Id + "," _
            + ExcelFilterType.Id + "," _
            + ExcelShapeType.Id + "," _
            + ExcelHPageBreakType.Id + "," _
            + ExcelHyperlinkType.Id + "," _
            + ExcelIconCriterionType.Id + "," _
            + ExcelIconType.Id + "," _
            + ExcelLegendEntryType.Id + "," _
            + ExcelListColumnType.Id + "," _
            + ExcelListObjectType.Id + "," _
            + ExcelListRowType.Id + "," _
            + ExcelNameType.Id + "," _
            + ExcelODBCErrorType.Id + "," _
            + ExcelOLEDBErrorType.Id + "," _
            + ExcelPageType.Id + "," _
            + ExcelPaneType.Id + "," _
            + ExcelParameterType.Id + "," _
            + ExcelPivotCacheType.Id + "," _
            + ExcelPivotFilterType.Id + "," _
            + ExcelPivotFormulaType.Id + "," _
            + ExcelPivotCellType.Id + "," _
            + ExcelPivotLineType.Id + "," _
            + ExcelPivotTableType.Id + "," _
            + ExcelPointType.Id + "," _
            + ExcelPublishObjectType.Id + "," _
            + ExcelQueryTableType.Id + "," _
            + ExcelRecentFileType.Id + "," _
            + ExcelScenarioType.Id + "," _
            + ExcelSeriesType.Id + "," _
            + ExcelShapeNodeType.Id + "," _
            + ExcelSmartTagActionType.Id + "," _
            + ExcelSmartTagRecognizerType.Id + "," _
            + ExcelSortFieldType.Id + "," _
            + ExcelStyleType.Id + "," _
            + ExcelTableStyleElementType.Id + "," _
            + ExcelTableStyleType.Id + "," _
            + ExcelTrendlineType.Id + "," _
            + ExcelUserAccessType.Id + "," _
            + ExcelVPageBreakType.Id + "," _
            + ExcelWatchType.Id + "," _
            + ExcelWindowType.Id + "," _
            + ExcelWorkbookType.Id + "," _
            + ExcelXmlMapType.Id + "," _
            + ExcelXmlNamespaceType.Id + "," _
            + ExcelXmlSchemaType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can name this resolver without an instance. TypeId returns this same
    ''' value, so the two cannot differ.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.item"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' A single image key for the resolver as a whole, not one per subject type.
            Return "item"
        End Get
    End Property

    ''' <summary>
    ''' Turns an index into an actions collection into a single action. The base constructor takes
    ''' the accessor name, the attributes, the subject type id and the result type id, which pairs
    ''' one entry of SubjectTypeIds with one of ResultTypeIds.
    ''' </summary>
    Public Class action_actions_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("actions", attributes, ExcelActionsType.Id, ExcelActionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The choice depends only on the type id of the previous step's result; resolver,
            ' scope and context are not consulted. accessor.prev and its result must be set before
            ' this is called.
            If accessor.prev.result.TypeId = ExcelActionsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj is the wrapped object from the previous step, and Item is invoked on it
            ' directly. That object, not this code, decides how the index is interpreted and what
            ' happens when nothing matches.
            Dim prevResult = accessor.prev.result.Obj
            ' param1 is converted by ParseAccessorParam, and the converted value is passed to Item
            ' unchanged.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = prevResult.Item(param1)

            ' Wrapping tags the element with ExcelActionType.Id, which is what the next accessor
            ' step's CanHandle tests.
            accessor.result = ExcelActionType.Result(item)
            ' Setting resolved reports that this step produced its result. The value returned is
            ' the same object stored in accessor.result.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same lookup pattern as the actions item action, mapping an add-ins collection to one add-in
    ''' result.
    ''' </summary>
    Public Class action_addins_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("addins", attributes, ExcelAddInsType.Id, ExcelAddInType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAddInsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = prevResult.Item(param1)

            accessor.result = ExcelAddInType.Result(item)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Adjustments items are plain numbers, so this action both reads and writes them. Its result
    ''' type is the common Double type rather than an Excel wrapper.
    ''' </summary>
    Public Class action_adjustments_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("adjustments", attributes, ExcelAdjustmentsType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAdjustmentsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue marks the accessor as the target of an assignment. The first branch
            ' stores a value and the second performs a normal lookup.
            If accessor.isSettingValue Then
                ' The right-hand side is read as DoubleVal, and Item receives that Double.
                Dim value = accessor.value.DoubleVal

                Dim prevResult = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' The store goes through the Item property of the previous result's object, using
                ' the same parsed index a read would use.
                prevResult.Item(param1) = value

                ' After a write, the result is the collection's own result, not the stored number.
                ' For example, after assigning 0.5 at some index, the accessor still carries the
                ' ExcelAdjustmentsType result it was given.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevResult = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim item As Object = prevResult.Item(param1)

                ' On a read, the item is wrapped as a common Double result so the script engine
                ' treats it as a number.
                accessor.result = cyrevan.script.common.DoubleType.Result(item)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Maps an allow-edit-ranges collection to one allow-edit-range result, with no write branch.
    ''' </summary>
    Public Class action_alloweditranges_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("alloweditranges", attributes, ExcelAllowEditRangesType.Id, ExcelAllowEditRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAllowEditRangesType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = prevResult.Item(param1)

            accessor.result = ExcelAllowEditRangeType.Result(item)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' The item from an areas collection is wrapped with ExcelRangeType, not with an area-specific
    ''' type. Accessors that accept a range subject can therefore follow it, since ExcelRangeType.Id
    ''' is also in SubjectTypeIds.
    ''' </summary>
    Public Class action_areas_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("areas", attributes, ExcelAreasType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAreasType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = prevResult.Item(param1)

            accessor.result = ExcelRangeType.Result(item)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' The only action here whose lookup can take one or two index parameters. Both forms produce
    ''' an axis result.
    ''' </summary>
    Public Class action_axes_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axes", attributes, ExcelAxesType.Id, ExcelAxisType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAxesType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Has1Params selects the one-argument form of Item. It is tested first, so the
            ' two-argument branch runs only when this check is false.
            If accessor.Has1Params Then
                Dim prevResult = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim item As Object = prevResult.Item(param1)

                accessor.result = ExcelAxisType.Result(item)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim prevResult = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Both parsed parameters go to Item in the order they appear on the accessor.
                Dim item As Object = prevResult.Item(param1, param2)

                accessor.result = ExcelAxisType.Result(item)
                accessor.resolved = True
            End If

            ' When neither parameter check holds, no branch runs. accessor.result is returned as
            ' it already was, and resolved is not set here.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Maps a borders collection to one border result using a single index parameter.
    ''' </summary>
    Public Class action_borders_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("borders", attributes, ExcelBordersType.Id, ExcelBorderType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelBordersType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = prevResult.Item(param1)

            accessor.result = ExcelBorderType.Result(item)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Calculated fields are returned as pivot fields. The next step therefore sees
    ''' ExcelPivotFieldType.Id, and no separate calculated-field element type exists among the
    ''' result ids.
    ''' </summary>
    Public Class action_calculatedfields_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calculatedfields", attributes, ExcelCalculatedFieldsType.Id, ExcelPivotFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedFieldsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = prevResult.Item(param1)

            accessor.result = ExcelPivotFieldType.Result(item)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Calculated items are likewise returned as pivot items, so they share ExcelPivotItemType.Id
    ''' with ordinary pivot items.
    ''' </summary>
    Public Class action_calculateditems_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calculateditems", attributes, ExcelCalculatedItemsType.Id, ExcelPivotItemType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedItemsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = prevResult.Item(param1)

            accessor.result = ExcelPivotItemType.Result(item)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Maps a calculated-members collection to one calculated-member result. Unlike calculated
    ''' fields and items, it keeps a dedicated element type.
    ''' </summary>
    Public Class action_calculatedmembers_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calculatedmembers", attributes, ExcelCalculatedMembersType.Id, ExcelCalculatedMemberType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedMembersType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = prevResult.Item(param1)

            accessor.result = ExcelCalculatedMemberType.Result(item)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Maps a chart-groups collection to one chart-group result using the single-parameter lookup.
    ''' </summary>
    Public Class action_chartgroups_item
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroups", attributes, ExcelChartGroupsType.Id, ExcelChartGroupType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartGroupsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim item As Object = prevResult.Item(param1)

            accessor.result = ExcelChartGroupType.Result(item)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Partial Public Class action_chartobjects_item
        Inherits ElementResolverAction

        ''' <summary>
        ''' The declared result here is the common Object type rather than a chart-object wrapper. A
        ''' step following this lookup is therefore matched against ObjectType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub

    End Class

End Class
