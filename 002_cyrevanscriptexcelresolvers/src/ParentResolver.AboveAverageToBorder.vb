' Resolves the "Parent" member for Excel script elements. The resolver declares which element type
' ids it accepts as subjects and which it can return, and each nested action class handles one
' subject type. While a chain is being resolved, an action's CanHandle checks the type id of the
' previous element's result. If it matches, Execute takes that result's wrapped object, reads its
' Parent through late binding, and stores the wrapped value back on the same accessor. The
' accessor is the only state the actions share with their caller: they read accessor.prev.result
' and write accessor.result and accessor.resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

Partial Public Class ParentResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Member name the resolver answers to. Every nested action below implements it the same way,
    ''' by reading the Parent property of the object held in the previous element's result.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Parent"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of the subject types this resolver accepts. There are no spaces, and there
    ''' is no trailing separator because the last id, ExcelXPathType, has no "," after it, so a
    ''' consumer can split on "," alone. The fifteen nested action classes in this file cover the
    ''' first fifteen entries, ExcelAboveAverageType through ExcelBorderType, in the same order as
    ''' they appear here.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The string is rebuilt on every Get by reading each shared Id and concatenating, with
            ' nothing cached. To add a subject, append its Id with a separator on the line before
            ' it. For example, two ids "a" and "b" would yield "a,b".
            Return ExcelAboveAverageType.Id & "," & _
                ExcelActionType.Id & "," & _
                ExcelActionsType.Id & "," & _
                ExcelAddInType.Id & "," & _
                ExcelAddInsType.Id & "," & _
                ExcelAdjustmentsType.Id & "," & _
                ExcelApplicationType.Id & "," & _
                ExcelAreasType.Id & "," & _
                ExcelAutoCorrectType.Id & "," & _
                ExcelAutoFilterType.Id & "," & _
                ExcelAutoRecoverType.Id & "," & _
                ExcelAxesType.Id & "," & _
                ExcelAxisType.Id & "," & _
                ExcelAxisTitleType.Id & "," & _
                ExcelBorderType.Id & "," & _
                ExcelBordersType.Id & "," & _
                ExcelCalculatedFieldsType.Id & "," & _
                ExcelCalculatedItemsType.Id & "," & _
                ExcelCalculatedMemberType.Id & "," & _
                ExcelCalculatedMembersType.Id & "," & _
                ExcelCalloutFormatType.Id & "," & _
                ExcelCellFormatType.Id & "," & _
                ExcelCharactersType.Id & "," & _
                ExcelChartType.Id & "," & _
                ExcelChartAreaType.Id & "," & _
                ExcelChartFormatType.Id & "," & _
                ExcelChartGroupType.Id & "," & _
                ExcelChartGroupsType.Id & "," & _
                ExcelChartObjectType.Id & "," & _
                ExcelChartObjectsType.Id & "," & _
                ExcelChartsType.Id & "," & _
                ExcelChartTitleType.Id & "," & _
                ExcelChartViewType.Id & "," & _
                ExcelColorFormatType.Id & "," & _
                ExcelColorScaleType.Id & "," & _
                ExcelColorStopType.Id & "," & _
                ExcelColorStopsType.Id & "," & _
                ExcelCommentType.Id & "," & _
                ExcelCommentsType.Id & "," & _
                ExcelConditionValueType.Id & "," & _
                ExcelConnectionsType.Id & "," & _
                ExcelConnectorFormatType.Id & "," & _
                ExcelControlFormatType.Id & "," & _
                ExcelCubeFieldType.Id & "," & _
                ExcelCubeFieldsType.Id & "," & _
                ExcelCustomPropertiesType.Id & "," & _
                ExcelCustomPropertyType.Id & "," & _
                ExcelCustomViewType.Id & "," & _
                ExcelCustomViewsType.Id & "," & _
                ExcelDatabarType.Id & "," & _
                ExcelDataLabelType.Id & "," & _
                ExcelDataLabelsType.Id & "," & _
                ExcelDataTableType.Id & "," & _
                ExcelDefaultWebOptionsType.Id & "," & _
                ExcelDialogType.Id & "," & _
                ExcelDialogsType.Id & "," & _
                ExcelDialogSheetViewType.Id & "," & _
                ExcelDisplayUnitLabelType.Id & "," & _
                ExcelDownBarsType.Id & "," & _
                ExcelDropLinesType.Id & "," & _
                ExcelErrorType.Id & "," & _
                ExcelErrorBarsType.Id & "," & _
                ExcelErrorCheckingOptionsType.Id & "," & _
                ExcelErrorsType.Id & "," & _
                ExcelFillFormatType.Id & "," & _
                ExcelFilterType.Id & "," & _
                ExcelFiltersType.Id & "," & _
                ExcelFloorType.Id & "," & _
                ExcelFontType.Id & "," & _
                ExcelFormatColorType.Id & "," & _
                ExcelFormatConditionType.Id & "," & _
                ExcelFormatConditionsType.Id & "," & _
                ExcelFreeformBuilderType.Id & "," & _
                ExcelGraphicType.Id & "," & _
                ExcelGridlinesType.Id & "," & _
                ExcelGroupShapesType.Id & "," & _
                ExcelHiLoLinesType.Id & "," & _
                ExcelHPageBreakType.Id & "," & _
                ExcelHPageBreaksType.Id & "," & _
                ExcelHyperlinkType.Id & "," & _
                ExcelHyperlinksType.Id & "," & _
                ExcelIconType.Id & "," & _
                ExcelIconSetType.Id & "," & _
                ExcelIconSetConditionType.Id & "," & _
                ExcelIconSetsType.Id & "," & _
                ExcelInteriorType.Id & "," & _
                ExcelLeaderLinesType.Id & "," & _
                ExcelLegendType.Id & "," & _
                ExcelLegendEntriesType.Id & "," & _
                ExcelLegendEntryType.Id & "," & _
                ExcelLegendKeyType.Id & "," & _
                ExcelLinearGradientType.Id & "," & _
                ExcelLineFormatType.Id & "," & _
                ExcelLinkFormatType.Id & "," & _
                ExcelListColumnType.Id & "," & _
                ExcelListColumnsType.Id & "," & _
                ExcelListDataFormatType.Id & "," & _
                ExcelListObjectType.Id & "," & _
                ExcelListObjectsType.Id & "," & _
                ExcelListRowType.Id & "," & _
                ExcelListRowsType.Id & "," & _
                ExcelMailerType.Id & "," & _
                ExcelModuleViewType.Id & "," & _
                ExcelMultiThreadedCalculationType.Id & "," & _
                ExcelNameType.Id & "," & _
                ExcelNamesType.Id & "," & _
                ExcelODBCConnectionType.Id & "," & _
                ExcelODBCErrorType.Id & "," & _
                ExcelODBCErrorsType.Id & "," & _
                ExcelOLEDBConnectionType.Id & "," & _
                ExcelOLEDBErrorType.Id & "," & _
                ExcelOLEDBErrorsType.Id & "," & _
                ExcelOLEFormatType.Id & "," & _
                ExcelOLEObjectType.Id & "," & _
                ExcelOLEObjectsType.Id & "," & _
                ExcelOutlineType.Id & "," & _
                ExcelPageSetupType.Id & "," & _
                ExcelPaneType.Id & "," & _
                ExcelPanesType.Id & "," & _
                ExcelParameterType.Id & "," & _
                ExcelParametersType.Id & "," & _
                ExcelPhoneticType.Id & "," & _
                ExcelPhoneticsType.Id & "," & _
                ExcelPictureFormatType.Id & "," & _
                ExcelPivotAxisType.Id & "," & _
                ExcelPivotCacheType.Id & "," & _
                ExcelPivotCachesType.Id & "," & _
                ExcelPivotCellType.Id & "," & _
                ExcelPivotFieldType.Id & "," & _
                ExcelPivotFieldsType.Id & "," & _
                ExcelPivotFilterType.Id & "," & _
                ExcelPivotFiltersType.Id & "," & _
                ExcelPivotFormulaType.Id & "," & _
                ExcelPivotFormulasType.Id & "," & _
                ExcelPivotItemType.Id & "," & _
                ExcelPivotItemListType.Id & "," & _
                ExcelPivotItemsType.Id & "," & _
                ExcelPivotLayoutType.Id & "," & _
                ExcelPivotLineType.Id & "," & _
                ExcelPivotLineCellsType.Id & "," & _
                ExcelPivotLinesType.Id & "," & _
                ExcelPivotTableType.Id & "," & _
                ExcelPivotTablesType.Id & "," & _
                ExcelPlotAreaType.Id & "," & _
                ExcelPointType.Id & "," & _
                ExcelPointsType.Id & "," & _
                ExcelPublishObjectType.Id & "," & _
                ExcelPublishObjectsType.Id & "," & _
                ExcelQueryTableType.Id & "," & _
                ExcelQueryTablesType.Id & "," & _
                ExcelRangeType.Id & "," & _
                ExcelRangesType.Id & "," & _
                ExcelRecentFileType.Id & "," & _
                ExcelRecentFilesType.Id & "," & _
                ExcelRectangularGradientType.Id & "," & _
                ExcelResearchType.Id & "," & _
                ExcelRoutingSlipType.Id & "," & _
                ExcelScenarioType.Id & "," & _
                ExcelScenariosType.Id & "," & _
                ExcelSeriesType.Id & "," & _
                ExcelSeriesCollectionType.Id & "," & _
                ExcelSeriesLinesType.Id & "," & _
                ExcelServerViewableItemsType.Id & "," & _
                ExcelShadowFormatType.Id & "," & _
                ExcelShapeType.Id & "," & _
                ExcelShapeNodeType.Id & "," & _
                ExcelShapeNodesType.Id & "," & _
                ExcelShapeRangeType.Id & "," & _
                ExcelShapesType.Id & "," & _
                ExcelSheetsType.Id & "," & _
                ExcelSheetViewsType.Id & "," & _
                ExcelSmartTagType.Id & "," & _
                ExcelSmartTagActionType.Id & "," & _
                ExcelSmartTagActionsType.Id & "," & _
                ExcelSmartTagOptionsType.Id & "," & _
                ExcelSmartTagRecognizerType.Id & "," & _
                ExcelSmartTagRecognizersType.Id & "," & _
                ExcelSmartTagsType.Id & "," & _
                ExcelSortType.Id & "," & _
                ExcelSortFieldType.Id & "," & _
                ExcelSortFieldsType.Id & "," & _
                ExcelSoundNoteType.Id & "," & _
                ExcelStyleType.Id & "," & _
                ExcelStylesType.Id & "," & _
                ExcelTabType.Id & "," & _
                ExcelTableStyleType.Id & "," & _
                ExcelTableStyleElementType.Id & "," & _
                ExcelTableStyleElementsType.Id & "," & _
                ExcelTableStylesType.Id & "," & _
                ExcelTextEffectFormatType.Id & "," & _
                ExcelTextFrameType.Id & "," & _
                ExcelTextFrame2Type.Id & "," & _
                ExcelThreeDFormatType.Id & "," & _
                ExcelTickLabelsType.Id & "," & _
                ExcelTop10Type.Id & "," & _
                ExcelTreeviewControlType.Id & "," & _
                ExcelTrendlineType.Id & "," & _
                ExcelTrendlinesType.Id & "," & _
                ExcelUniqueValuesType.Id & "," & _
                ExcelUpBarsType.Id & "," & _
                ExcelUsedObjectsType.Id & "," & _
                ExcelValidationType.Id & "," & _
                ExcelVPageBreakType.Id & "," & _
                ExcelVPageBreaksType.Id & "," & _
                ExcelWallsType.Id & "," & _
                ExcelWatchType.Id & "," & _
                ExcelWatchesType.Id & "," & _
                ExcelWebOptionsType.Id & "," & _
                ExcelWindowType.Id & "," & _
                ExcelWindowsType.Id & "," & _
                ExcelWorkbookType.Id & "," & _
                ExcelWorkbookConnectionType.Id & "," & _
                ExcelWorkbooksType.Id & "," & _
                ExcelWorksheetType.Id & "," & _
                ExcelWorksheetFunctionType.Id & "," & _
                ExcelWorksheetsType.Id & "," & _
                ExcelWorksheetViewType.Id & "," & _
                ExcelXmlDataBindingType.Id & "," & _
                ExcelXmlMapType.Id & "," & _
                ExcelXmlMapsType.Id & "," & _
                ExcelXmlNamespaceType.Id & "," & _
                ExcelXmlNamespacesType.Id & "," & _
                ExcelXmlSchemaType.Id & "," & _
                ExcelXmlSchemasType.Id & "," & _
                ExcelXPathType.Id
        End Get
    End Property

    ''' <summary>
    ''' Result types this resolver can produce. In this file the application action wraps its result
    ''' with ExcelApplicationType, and every other action wraps with ObjectType, so both of those
    ''' ids appear in this list.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Same format as SubjectTypeIds: six ids joined by "," with no spaces and no trailing
            ' separator.
            Return ObjectType.Id & "," & ExcelApplicationType.Id & "," & ExcelWorksheetType.Id & "," & ExcelIconSetType.Id & "," & ExcelPivotTableType.Id & "," & ExcelPivotFieldType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers can read "excel.parent" from the class itself without constructing a
    ''' resolver.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.parent"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id instead of repeating the literal, so the static id and the instance id
    ''' cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A single key, "parent", with no separator. Its case differs from Name, which returns
    ''' "Parent".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "parent"
        End Get
    End Property

    ' ==============================Actions==============================

    Public Class action_aboveaverage_parent
        Inherits ElementResolverAction

        ''' <summary>
        ''' Handles Parent when the previous element is an above-average item. The base constructor
        ''' receives the key "aboveaverage", the attributes unchanged, the same subject type id that
        ''' CanHandle tests, and ObjectType.Id, which is the wrapper Execute uses for its result.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The third and fourth arguments must stay consistent with CanHandle and Execute. If
            ' the subject id here differs from the one tested below, the declared and actual
            ' behaviour no longer agree.
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' The resolver, scope and context parameters are not read. The decision depends only on
        ''' the previous element's result.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Compares type id strings exactly. It dereferences accessor.prev.result, so the
            ' accessor must already carry a previous element with a result, or a
            ' NullReferenceException follows. Example: if the previous TypeId equals
            ' ExcelBorderType.Id, this returns False and action_border_parent's check returns
            ' True.
            If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Does no type check of its own and relies on CanHandle having matched this accessor
        ''' first.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' Obj is typed Object, so the .Parent on the next line is bound late at run time. If
            ' the wrapped object exposes no Parent member, Visual Basic raises
            ' MissingMemberException instead of failing at compile time.
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.Parent
            ' ObjectType.Result wraps the value, so the next element in the chain sees
            ' ObjectType's id, not ExcelAboveAverageType's.
            accessor.result = ObjectType.Result(value)
            ' Set only after result is assigned, so a caller that checks resolved finds the value
            ' already in place.
            accessor.resolved = True
            ' Returns the object just stored on accessor.result, so the caller can use either the
            ' return value or the accessor.
            Return accessor.result
        End Function
    End Class

    Public Class action_action_parent
        Inherits ElementResolverAction

        ''' <summary>
        ''' Action for an Excel Action element. The key "action" differs from the next class's
        ''' "actions" by one letter, and so do their subject ids, ExcelActionType and
        ''' ExcelActionsType. Keep each pair matched when editing.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("action", attributes, ExcelActionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Accepts only ExcelActionType.Id. A previous result typed as the plural
            ' ExcelActionsType is left to action_actions_parent.
            If accessor.prev.result.TypeId = ExcelActionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' The prior element's wrapped object, read from the same accessor that CanHandle
            ' inspected.
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.Parent
            ' Stored on the accessor, which is where this action's output goes. Nothing is kept on
            ' the action instance, so one instance can serve many accessors.
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_actions_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Collection counterpart of the previous class: subject ExcelActionsType.Id, result
            ' ObjectType.Id.
            MyBase.New("actions", attributes, ExcelActionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' The singular ExcelActionType id does not match here, so the two action classes never
            ' both accept the same previous result.
            If accessor.prev.result.TypeId = ExcelActionsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Same late-bound Parent read. Its result type is not known until run time, which is
            ' why the value is held as Object.
            Dim value As Object = obj.Parent
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_addin_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelAddInType.Id under the key "addin". The result is wrapped as a generic
            ' object.
            MyBase.New("addin", attributes, ExcelAddInType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Compares only the previous result's TypeId. The wrapped object itself is not
            ' inspected before Execute runs.
            If accessor.prev.result.TypeId = ExcelAddInType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.Parent
            ' The wrapped parent replaces any earlier value in accessor.result for this element.
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_addins_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Plural form: key "addins", subject ExcelAddInsType.Id. It is paired with
            ' action_addin_parent in the same way as action and actions.
            MyBase.New("addins", attributes, ExcelAddInsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Matches ExcelAddInsType.Id exactly. ExcelAddInType is handled by the class above.
            If accessor.prev.result.TypeId = ExcelAddInsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.Parent
            accessor.result = ObjectType.Result(value)
            ' Marks the element as done, so the caller does not need another action for this
            ' element.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_adjustments_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelAdjustmentsType.Id with the key "adjustments". The structure is
            ' identical to the classes above, with only the ids changed.
            MyBase.New("adjustments", attributes, ExcelAdjustmentsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' A single equality test decides the outcome, so True and False cover every non-null
            ' previous result.
            If accessor.prev.result.TypeId = ExcelAdjustmentsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' If the wrapped object is Nothing, the late-bound call fails at run time instead of
            ' returning Nothing.
            Dim value As Object = obj.Parent
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_application_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The only action in this file whose result type is not ObjectType.Id. Subject and
            ' result are both ExcelApplicationType.Id, so Parent of an application is declared to
            ' be another application.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Accepts previous results typed ExcelApplicationType.Id. Because this action also
            ' produces that type, a second Parent step on its output would match this class again.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.Parent
            ' Wraps with ExcelApplicationType.Result instead of ObjectType.Result, matching the
            ' result id given to the base constructor. The next element therefore sees an
            ' application type id, which this same CanHandle accepts. For example, a chain that
            ' reads Parent twice on an application resolves through this class both times.
            accessor.result = ExcelApplicationType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_areas_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelAreasType.Id with the key "areas". The result is a generic object.
            MyBase.New("areas", attributes, ExcelAreasType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Exact string match on ExcelAreasType.Id. No other action in this file tests that id.
            If accessor.prev.result.TypeId = ExcelAreasType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.Parent
            ' Generic wrapper, so any later step resolves against ObjectType's id instead of an
            ' Excel areas type.
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_autocorrect_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelAutoCorrectType.Id with the key "autocorrect".
            MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' The previous result must be typed ExcelAutoCorrectType.Id. Any other id returns
            ' False, so the caller can try a different action.
            If accessor.prev.result.TypeId = ExcelAutoCorrectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Parent is read from the live wrapped object at the moment Execute runs. Nothing is
            ' precomputed in CanHandle.
            Dim value As Object = obj.Parent
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_autofilter_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelAutoFilterType.Id with the key "autofilter". Only the ids separate it
            ' from its neighbours.
            MyBase.New("autofilter", attributes, ExcelAutoFilterType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Tests the id of accessor.prev.result. accessor.result is what Execute will
            ' overwrite.
            If accessor.prev.result.TypeId = ExcelAutoFilterType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.Parent
            ' ObjectType wrapping, the same as every action in this file except the application
            ' one.
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_autorecover_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelAutoRecoverType.Id with the key "autorecover". The result type is
            ' ObjectType.Id.
            MyBase.New("autorecover", attributes, ExcelAutoRecoverType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' True only for ExcelAutoRecoverType.Id. For example, an ExcelAutoFilterType result
            ' returns False here and True in the class above.
            If accessor.prev.result.TypeId = ExcelAutoRecoverType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.Parent
            ' The parent value goes into ObjectType.Result unchanged, and Execute applies no
            ' conversion of its own.
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_axes_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelAxesType.Id with the key "axes". The single axis has its own class
            ' below.
            MyBase.New("axes", attributes, ExcelAxesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' The plural ExcelAxesType id only. ExcelAxisType falls through to action_axis_parent.
            If accessor.prev.result.TypeId = ExcelAxesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound read. Its exception, if any, is not caught here and reaches the caller of
            ' Execute.
            Dim value As Object = obj.Parent
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_axis_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelAxisType.Id with the key "axis".
            MyBase.New("axis", attributes, ExcelAxisType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Exact match on ExcelAxisType.Id. It does not overlap with ExcelAxesType or
            ' ExcelAxisTitleType, which have their own classes.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.Parent
            accessor.result = ObjectType.Result(value)
            ' If the late-bound call above throws, this line is never reached and resolved keeps
            ' whatever value it had before.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_axistitle_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelAxisTitleType.Id with the key "axistitle". The key is the type name in
            ' lower case, as with the other classes.
            MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Accepts only ExcelAxisTitleType.Id. The resolver, scope and context parameters are
            ' passed in but not used.
            If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.Parent
            ' Generic ObjectType wrapper. No axis-specific result type is declared for this
            ' action.
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_border_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Last action in this file: subject ExcelBorderType.Id with the key "border", and the
            ' result wrapped as a generic object.
            MyBase.New("border", attributes, ExcelBorderType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Matches the ExcelBorderType.Id entry in SubjectTypeIds, which is the last entry
            ' covered by an action class in this file.
            If accessor.prev.result.TypeId = ExcelBorderType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Same pattern as every class above: read the prior object, take its Parent
            ' late-bound, then wrap and store it.
            Dim value As Object = obj.Parent
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            ' The stored wrapper is returned, completing resolution of this element for the
            ' caller.
            Return accessor.result
        End Function
    End Class

End Class
