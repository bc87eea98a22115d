' Exposes the Creator property of many Excel object-model types to the script resolver, with one
' nested action class for each source type. The outer class states the type ids it accepts as
' subjects and the ids it can yield, each as a comma-joined string, plus its display name, id and
' image key. Each action's CanHandle matches on the type id of the previous step's result. Its
' Execute then reads Creator from the wrapped object through late binding, wraps the value, stores
' it on the accessor, marks it resolved and returns it. Execute trusts that CanHandle has already
' matched and does not check the type again.
Imports cyrevan.script.common


Partial Public Class CreatorResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Display name of the resolver. It differs from Id, which is the namespaced key that TypeId
    ''' returns.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Creator"
        End Get
    End Property

    ''' <summary>
    ''' Subject type ids this resolver can act on, returned as one comma-joined string. Each nested
    ''' action's subject id, the third argument to its base constructor, appears in this list. When
    ''' an action is added or removed, change this list too so the two stay consistent.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Built by concatenating terms, with a single comma between terms and none at the end,
            ' so the string has no empty trailing entry. Leaving out one comma between two terms
            ' would merge two ids into a single unmatched token. For example, two types with ids X
            ' and Y add the text X,Y.
            Return ExcelAboveAverageType.Id & "," & ExcelActionType.Id & "," & ExcelActionsType.Id & "," & ExcelAddInType.Id & "," & ExcelAddInsType.Id & "," &
                ExcelAdjustmentsType.Id & "," & ExcelApplicationType.Id & "," & ExcelAreasType.Id & "," & ExcelAutoCorrectType.Id & "," & ExcelAutoFilterType.Id & "," &
                ExcelAutoRecoverType.Id & "," & ExcelAxesType.Id & "," & ExcelAxisType.Id & "," & ExcelAxisTitleType.Id & "," & ExcelBorderType.Id & "," &
                ExcelBordersType.Id & "," & ExcelCalculatedFieldsType.Id & "," & ExcelCalculatedItemsType.Id & "," & ExcelCalculatedMemberType.Id & "," & ExcelCalculatedMembersType.Id & "," &
                ExcelCalloutFormatType.Id & "," & ExcelCellFormatType.Id & "," & ExcelCharactersType.Id & "," & ExcelChartType.Id & "," & ExcelChartAreaType.Id & "," &
                ExcelChartFormatType.Id & "," & ExcelChartGroupType.Id & "," & ExcelChartGroupsType.Id & "," & ExcelChartObjectType.Id & "," & ExcelChartObjectsType.Id & "," &
                ExcelChartsType.Id & "," & ExcelChartTitleType.Id & "," & ExcelChartViewType.Id & "," & ExcelColorFormatType.Id & "," & ExcelColorScaleType.Id & "," &
                ExcelColorStopType.Id & "," & ExcelColorStopsType.Id & "," & ExcelCommentType.Id & "," & ExcelCommentsType.Id & "," & ExcelConditionValueType.Id & "," &
                ExcelConnectionsType.Id & "," & ExcelConnectorFormatType.Id & "," & ExcelControlFormatType.Id & "," & ExcelCubeFieldType.Id & "," & ExcelCubeFieldsType.Id & "," &
                ExcelCustomPropertiesType.Id & "," & ExcelCustomPropertyType.Id & "," & ExcelCustomViewType.Id & "," & ExcelCustomViewsType.Id & "," & ExcelDatabarType.Id & "," &
                ExcelDataLabelType.Id & "," & ExcelDataLabelsType.Id & "," & ExcelDataTableType.Id & "," & ExcelDefaultWebOptionsType.Id & "," & ExcelDialogType.Id & "," &
                ExcelDialogsType.Id & "," & ExcelDialogSheetViewType.Id & "," & ExcelDisplayUnitLabelType.Id & "," & ExcelDownBarsType.Id & "," & ExcelDropLinesType.Id & "," &
                ExcelErrorType.Id & "," & ExcelErrorBarsType.Id & "," & ExcelErrorCheckingOptionsType.Id & "," & ExcelErrorsType.Id & "," & ExcelFillFormatType.Id & "," &
                ExcelFilterType.Id & "," & ExcelFiltersType.Id & "," & ExcelFloorType.Id & "," & ExcelFontType.Id & "," & ExcelFormatColorType.Id & "," &
                ExcelFormatConditionType.Id & "," & ExcelFormatConditionsType.Id & "," & ExcelFreeformBuilderType.Id & "," & ExcelGraphicType.Id & "," & ExcelGridlinesType.Id & "," &
                ExcelGroupShapesType.Id & "," & ExcelHiLoLinesType.Id & "," & ExcelHPageBreakType.Id & "," & ExcelHPageBreaksType.Id & "," & ExcelHyperlinkType.Id & "," &
                ExcelHyperlinksType.Id & "," & ExcelIconType.Id & "," & ExcelIconSetType.Id & "," & ExcelIconSetConditionType.Id & "," & ExcelIconSetsType.Id & "," &
                ExcelInteriorType.Id & "," & ExcelLeaderLinesType.Id & "," & ExcelLegendType.Id & "," & ExcelLegendEntriesType.Id & "," & ExcelLegendEntryType.Id & "," &
                ExcelLegendKeyType.Id & "," & ExcelLinearGradientType.Id & "," & ExcelLineFormatType.Id & "," & ExcelLinkFormatType.Id & "," & ExcelListColumnType.Id & "," &
                ExcelListColumnsType.Id & "," & ExcelListDataFormatType.Id & "," & ExcelListObjectType.Id & "," & ExcelListObjectsType.Id & "," & ExcelListRowType.Id & "," &
                ExcelListRowsType.Id & "," & ExcelMailerType.Id & "," & ExcelModuleViewType.Id & "," & ExcelMultiThreadedCalculationType.Id & "," & ExcelNameType.Id & "," &
                ExcelNamesType.Id & "," & ExcelODBCConnectionType.Id & "," & ExcelODBCErrorType.Id & "," & ExcelODBCErrorsType.Id & "," & ExcelOLEDBConnectionType.Id & "," &
                ExcelOLEDBErrorType.Id & "," & ExcelOLEDBErrorsType.Id & "," & ExcelOLEFormatType.Id & "," & ExcelOLEObjectType.Id & "," & ExcelOLEObjectsType.Id & "," &
                ExcelOutlineType.Id & "," & ExcelPageSetupType.Id & "," & ExcelPaneType.Id & "," & ExcelPanesType.Id & "," & ExcelParameterType.Id & "," &
                ExcelParametersType.Id & "," & ExcelPhoneticType.Id & "," & ExcelPhoneticsType.Id & "," & ExcelPictureFormatType.Id & "," & ExcelPivotAxisType.Id & "," &
                ExcelPivotCacheType.Id & "," & ExcelPivotCachesType.Id & "," & ExcelPivotCellType.Id & "," & ExcelPivotFieldType.Id & "," & ExcelPivotFieldsType.Id & "," &
                ExcelPivotFilterType.Id & "," & ExcelPivotFiltersType.Id & "," & ExcelPivotFormulaType.Id & "," & ExcelPivotFormulasType.Id & "," & ExcelPivotItemType.Id & "," &
                ExcelPivotItemListType.Id & "," & ExcelPivotItemsType.Id & "," & ExcelPivotLayoutType.Id & "," & ExcelPivotLineType.Id & "," & ExcelPivotLineCellsType.Id & "," &
                ExcelPivotLinesType.Id & "," & ExcelPivotTableType.Id & "," & ExcelPivotTablesType.Id & "," & ExcelPlotAreaType.Id & "," & ExcelPointType.Id & "," &
                ExcelPointsType.Id & "," & ExcelPublishObjectType.Id & "," & ExcelPublishObjectsType.Id & "," & ExcelQueryTableType.Id & "," & ExcelQueryTablesType.Id & "," &
                ExcelRangeType.Id & "," & ExcelRangesType.Id & "," & ExcelRecentFileType.Id & "," & ExcelRecentFilesType.Id & "," & ExcelRectangularGradientType.Id & "," &
                ExcelResearchType.Id & "," & ExcelRoutingSlipType.Id & "," & ExcelScenarioType.Id & "," & ExcelScenariosType.Id & "," & ExcelSeriesType.Id & "," &
                ExcelSeriesCollectionType.Id & "," & ExcelSeriesLinesType.Id & "," & ExcelServerViewableItemsType.Id & "," & ExcelShadowFormatType.Id & "," & ExcelShapeType.Id & "," &
                ExcelShapeNodeType.Id & "," & ExcelShapeNodesType.Id & "," & ExcelShapeRangeType.Id & "," & ExcelShapesType.Id & "," & ExcelSheetsType.Id & "," &
                ExcelSheetViewsType.Id & "," & ExcelSmartTagType.Id & "," & ExcelSmartTagActionType.Id & "," & ExcelSmartTagActionsType.Id & "," & ExcelSmartTagOptionsType.Id & "," &
                ExcelSmartTagRecognizerType.Id & "," & ExcelSmartTagRecognizersType.Id & "," & ExcelSmartTagsType.Id & "," & ExcelSortType.Id & "," & ExcelSortFieldType.Id & "," &
                ExcelSortFieldsType.Id & "," & ExcelSoundNoteType.Id & "," & ExcelStyleType.Id & "," & ExcelStylesType.Id & "," & ExcelTabType.Id & "," &
                ExcelTableStyleType.Id & "," & ExcelTableStyleElementType.Id & "," & ExcelTableStyleElementsType.Id & "," & ExcelTableStylesType.Id & "," & ExcelTextEffectFormatType.Id & "," &
                ExcelTextFrameType.Id & "," & ExcelTextFrame2Type.Id & "," & ExcelThreeDFormatType.Id & "," & ExcelTickLabelsType.Id & "," & ExcelTop10Type.Id & "," &
                ExcelTreeviewControlType.Id & "," & ExcelTrendlineType.Id & "," & ExcelTrendlinesType.Id & "," & ExcelUniqueValuesType.Id & "," & ExcelUpBarsType.Id & "," &
                ExcelUsedObjectsType.Id & "," & ExcelValidationType.Id & "," & ExcelVPageBreakType.Id & "," & ExcelVPageBreaksType.Id & "," & ExcelWallsType.Id & "," &
                ExcelWatchType.Id & "," & ExcelWatchesType.Id & "," & ExcelWebOptionsType.Id & "," & ExcelWindowType.Id & "," & ExcelWindowsType.Id & "," &
                ExcelWorkbookType.Id & "," & ExcelWorkbookConnectionType.Id & "," & ExcelWorkbooksType.Id & "," & ExcelWorksheetType.Id & "," & ExcelWorksheetFunctionType.Id & "," &
                ExcelWorksheetsType.Id & "," & ExcelWorksheetViewType.Id & "," & ExcelXmlDataBindingType.Id & "," & ExcelXmlMapType.Id & "," & ExcelXmlMapsType.Id & "," &
                ExcelXmlNamespaceType.Id & "," & ExcelXmlNamespacesType.Id & "," & ExcelXmlSchemaType.Id & "," & ExcelXmlSchemasType.Id & "," & ExcelXPathType.Id
        End Get
    End Property

    ''' <summary>
    ''' Result types the actions produce. Most actions wrap Creator as XlCreator, but the
    ''' adjustments action wraps it with IntegerType, so both ids must be listed here.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Joined with a comma, the same way as SubjectTypeIds, so both lists can be read in
            ' the same way.
            Return ExcelXlCreatorType.Id & "," & IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers can get the resolver's key without an instance. TypeId below returns this
    ''' value, which keeps the instance and shared ids the same.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.creator"
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the shared Id instead of repeating the literal. A change to Id then applies to
    ''' both.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A single key with no comma, unlike the two id lists above.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "creator"
        End Get
    End Property


    ''' <summary>
    ''' Pattern used by every action below. The constructor registers a step name and the subject
    ''' and result ids, CanHandle matches on the prior result's TypeId, and Execute reads Creator
    ''' late-bound. This one handles AboveAverage subjects.
    ''' </summary>
    Class action_aboveaverage_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments are the step name (the type name in lower case), the attributes passed
            ' through unchanged, the subject id that CanHandle tests, and the result id that
            ' matches the wrapper Execute uses.
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Decides only from the TypeId of the previous step's result; resolver, scope and context
        ''' are not used. Requires accessor.prev and its result to be non-null, because both are
        ''' dereferenced directly.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact string equality on the id. A different type id does not match even if the
            ' object underneath would expose Creator.
            If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Runs only on input CanHandle has accepted. Nothing here checks the subject type again,
        ''' so calling Execute directly on another type would still try to read Creator.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Declared As Object so the member access on the next line binds late. Creator is
            ' looked up on the runtime object, which needs Option Strict Off.
            Dim o As Object = accessor.prev.result.Obj
            ' Late-bound access. If the runtime object has no Creator member, the failure comes at
            ' run time, not at compile time. mem is inferred as Object because the call is
            ' late-bound.
            Dim mem = o.Creator
            ' Wrapping the raw value gives accessor.result the XlCreator type id. A following
            ' action reads that id through accessor.prev.result.TypeId in its own CanHandle.
            accessor.result = ExcelXlCreatorType.Result(mem)
            ' Set only after the result is assigned, so the flag never marks a step done while
            ' result still holds an older value.
            accessor.resolved = True
            ' Returns the same wrapped object that was stored on the accessor, so callers can read
            ' it from either place.
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Same pattern for the single Action type. Its id is distinct from the Actions collection
    ''' below, so each CanHandle matches only its own type.
    ''' </summary>
    Class action_action_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Step name "action" is the lower-case type name, following the naming used by every
            ' action here.
            MyBase.New("action", attributes, ExcelActionType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Compared against ExcelActionType.Id, the same id passed as the subject to the base
            ' constructor above. Keep the two in step when editing.
            If accessor.prev.result.TypeId = ExcelActionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' The same late-bound Creator read as in the other actions. Its behaviour depends
            ' entirely on the runtime object behind the previous result.
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Handles the Actions collection type, not the single Action. The step names differ only by
    ''' the trailing s.
    ''' </summary>
    Class action_actions_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("actions", attributes, ExcelActionsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only ExcelActionsType.Id. A result typed as a single Action goes to the
            ' class above instead.
            If accessor.prev.result.TypeId = ExcelActionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Reads Creator on the collection object itself, not on its items.
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Handles AddIn subjects and returns XlCreator, like most actions here.
    ''' </summary>
    Class action_addin_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("addin", attributes, ExcelAddInType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The subject id tested here must match the third constructor argument above for the
            ' registered subject and the runtime check to agree.
            If accessor.prev.result.TypeId = ExcelAddInType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Handles the AddIns collection, separate from the single AddIn action above.
    ''' </summary>
    Class action_addins_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("addins", attributes, ExcelAddInsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAddInsType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Same flow as the others. The result is wrapped before resolved is set, and the wrapped
        ''' value is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' The one action in this file whose result type is IntegerType instead of XlCreator.
    ''' </summary>
    Class action_adjustments_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id passed here is IntegerType.Id, which matches the IntegerType wrapper
            ' in Execute below. This is why ResultTypeIds lists IntegerType alongside XlCreator.
            MyBase.New("adjustments", attributes, ExcelAdjustmentsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The subject check is the same as elsewhere; only the result handling differs for
            ' this type.
            If accessor.prev.result.TypeId = ExcelAdjustmentsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim mem = o.Creator
            ' Creator is wrapped as an Integer result, so a following step sees IntegerType's id
            ' in accessor.prev.result.TypeId rather than the XlCreator id. Actions that expect an
            ' XlCreator subject will not match it.
            accessor.result = IntegerType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Handles the Application type, which is also listed among the subject ids, with the usual
    ''' XlCreator result.
    ''' </summary>
    Class action_application_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Creator is read from the application object held in the previous result, not from
            ' any global instance.
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Handles Areas subjects, with the same constructor, check and execute flow.
    ''' </summary>
    Class action_areas_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("areas", attributes, ExcelAreasType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAreasType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Handles AutoCorrect subjects. The step name is the type name in lower case, "autocorrect".
    ''' </summary>
    Class action_autocorrect_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAutoCorrectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Handles AutoFilter subjects and returns XlCreator.
    ''' </summary>
    Class action_autofilter_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autofilter", attributes, ExcelAutoFilterType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact id match on the previous result, as in every action here.
            If accessor.prev.result.TypeId = ExcelAutoFilterType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Handles AutoRecover subjects, following the same three-step pattern.
    ''' </summary>
    Class action_autorecover_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autorecover", attributes, ExcelAutoRecoverType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAutoRecoverType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Handles the Axes collection, separate from the single Axis action that follows.
    ''' </summary>
    Class action_axes_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axes", attributes, ExcelAxesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAxesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Handles a single Axis. Its id differs from Axes and from AxisTitle, so only one of these
    ''' three actions matches any given result.
    ''' </summary>
    Class action_axis_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Handles AxisTitle subjects. The step name joins both words in lower case.
    ''' </summary>
    Class action_axistitle_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Handles a single Border, separate from the Borders collection below.
    ''' </summary>
    Class action_border_creator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("border", attributes, ExcelBorderType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelBorderType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Same late-bound read. The wrapped result below carries the XlCreator id.
            Dim mem = o.Creator
            accessor.result = ExcelXlCreatorType.Result(mem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Partial Class action_borders_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers the borders step with the Borders collection as subject and XlCreator as
        ''' result, using the same argument order as every other action: name, attributes, subject
        ''' id, result id.
        ''' </summary>
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("borders", attributes, ExcelBordersType.Id, ExcelXlCreatorType.Id)
        End Sub
    End Class


End Class
