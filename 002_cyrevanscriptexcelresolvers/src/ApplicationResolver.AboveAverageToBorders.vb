' Maps many Excel object-model subject types back to the Excel application that owns them, through
' one resolver. The outer class describes itself with overridden properties: a display name, the
' subject type ids it accepts, the result type ids it can produce, its type id and an image key.
' Each nested action pairs one subject type with one result type. CanHandle compares the previous
' step's result type id with that subject type, and Execute reads the late-bound Application
' property of the previous object, wraps it, stores it on the accessor and marks it resolved. The
' adjustments action wraps its value as a plain object instead.
Imports cyrevan.script.common
Imports cyrevan.script.excel


Partial Public Class ApplicationResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Display name of the resolver. It is separate from the dotted Id below, which is the value
    ''' TypeId reports.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Application"
        End Get
    End Property

    ''' <summary>
    ''' Gives every accepted subject type as one string of type ids joined by bare commas, with no
    ''' spaces. The string is rebuilt by concatenation on each read, so a caller that reads it often
    ''' pays that cost each time.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The string starts with ExcelAboveAverageType.Id, a comma, then ExcelActionType.Id,
            ' and so on. The last entry, ExcelXPathType.Id, has no trailing comma, so splitting on
            ' commas yields no empty item at either end.
            Return ExcelAboveAverageType.Id & "," & ExcelActionType.Id & "," & ExcelActionsType.Id & "," & ExcelAddInType.Id & "," &
                ExcelAddInsType.Id & "," & ExcelAdjustmentsType.Id & "," & ExcelApplicationType.Id & "," & ExcelAreasType.Id & "," &
                ExcelAutoCorrectType.Id & "," & ExcelAutoFilterType.Id & "," & ExcelAutoRecoverType.Id & "," & ExcelAxesType.Id & "," &
                ExcelAxisType.Id & "," & ExcelAxisTitleType.Id & "," & ExcelBorderType.Id & "," & ExcelBordersType.Id & "," &
                ExcelCalculatedFieldsType.Id & "," & ExcelCalculatedItemsType.Id & "," & ExcelCalculatedMemberType.Id & "," & ExcelCalculatedMembersType.Id & "," &
                ExcelCalloutFormatType.Id & "," & ExcelCellFormatType.Id & "," & ExcelCharactersType.Id & "," & ExcelChartType.Id & "," &
                ExcelChartAreaType.Id & "," & ExcelChartFormatType.Id & "," & ExcelChartGroupType.Id & "," & ExcelChartGroupsType.Id & "," &
                ExcelChartObjectType.Id & "," & ExcelChartObjectsType.Id & "," & ExcelChartsType.Id & "," & ExcelChartTitleType.Id & "," &
                ExcelChartViewType.Id & "," & ExcelColorFormatType.Id & "," & ExcelColorScaleType.Id & "," & ExcelColorStopType.Id & "," &
                ExcelColorStopsType.Id & "," & ExcelCommentType.Id & "," & ExcelCommentsType.Id & "," & ExcelConditionValueType.Id & "," &
                ExcelConnectionsType.Id & "," & ExcelConnectorFormatType.Id & "," & ExcelControlFormatType.Id & "," & ExcelCubeFieldType.Id & "," &
                ExcelCubeFieldsType.Id & "," & ExcelCustomPropertiesType.Id & "," & ExcelCustomPropertyType.Id & "," & ExcelCustomViewType.Id & "," &
                ExcelCustomViewsType.Id & "," & ExcelDatabarType.Id & "," & ExcelDataLabelType.Id & "," & ExcelDataLabelsType.Id & "," &
                ExcelDataTableType.Id & "," & ExcelDefaultWebOptionsType.Id & "," & ExcelDialogType.Id & "," & ExcelDialogsType.Id & "," &
                ExcelDialogSheetViewType.Id & "," & ExcelDisplayUnitLabelType.Id & "," & ExcelDownBarsType.Id & "," & ExcelDropLinesType.Id & "," &
                ExcelErrorType.Id & "," & ExcelErrorBarsType.Id & "," & ExcelErrorCheckingOptionsType.Id & "," & ExcelErrorsType.Id & "," &
                ExcelFillFormatType.Id & "," & ExcelFilterType.Id & "," & ExcelFiltersType.Id & "," & ExcelFloorType.Id & "," &
                ExcelFontType.Id & "," & ExcelFormatColorType.Id & "," & ExcelFormatConditionType.Id & "," & ExcelFormatConditionsType.Id & "," &
                ExcelFreeformBuilderType.Id & "," & ExcelGraphicType.Id & "," & ExcelGridlinesType.Id & "," & ExcelGroupShapesType.Id & "," &
                ExcelHiLoLinesType.Id & "," & ExcelHPageBreakType.Id & "," & ExcelHPageBreaksType.Id & "," & ExcelHyperlinkType.Id & "," &
                ExcelHyperlinksType.Id & "," & ExcelIconType.Id & "," & ExcelIconSetType.Id & "," & ExcelIconSetConditionType.Id & "," &
                ExcelIconSetsType.Id & "," & ExcelInteriorType.Id & "," & ExcelLeaderLinesType.Id & "," & ExcelLegendType.Id & "," &
                ExcelLegendEntriesType.Id & "," & ExcelLegendEntryType.Id & "," & ExcelLegendKeyType.Id & "," & ExcelLinearGradientType.Id & "," &
                ExcelLineFormatType.Id & "," & ExcelLinkFormatType.Id & "," & ExcelListColumnType.Id & "," & ExcelListColumnsType.Id & "," &
                ExcelListDataFormatType.Id & "," & ExcelListObjectType.Id & "," & ExcelListObjectsType.Id & "," & ExcelListRowType.Id & "," &
                ExcelListRowsType.Id & "," & ExcelMailerType.Id & "," & ExcelModuleViewType.Id & "," & ExcelMultiThreadedCalculationType.Id & "," &
                ExcelNameType.Id & "," & ExcelNamesType.Id & "," & ExcelODBCConnectionType.Id & "," & ExcelODBCErrorType.Id & "," &
                ExcelODBCErrorsType.Id & "," & ExcelOLEDBConnectionType.Id & "," & ExcelOLEDBErrorType.Id & "," & ExcelOLEDBErrorsType.Id & "," &
                ExcelOLEFormatType.Id & "," & ExcelOLEObjectType.Id & "," & ExcelOLEObjectsType.Id & "," & ExcelOutlineType.Id & "," &
                ExcelPageSetupType.Id & "," & ExcelPaneType.Id & "," & ExcelPanesType.Id & "," & ExcelParameterType.Id & "," &
                ExcelParametersType.Id & "," & ExcelPhoneticType.Id & "," & ExcelPhoneticsType.Id & "," & ExcelPictureFormatType.Id & "," &
                ExcelPivotAxisType.Id & "," & ExcelPivotCacheType.Id & "," & ExcelPivotCachesType.Id & "," & ExcelPivotCellType.Id & "," &
                ExcelPivotFieldType.Id & "," & ExcelPivotFieldsType.Id & "," & ExcelPivotFilterType.Id & "," & ExcelPivotFiltersType.Id & "," &
                ExcelPivotFormulaType.Id & "," & ExcelPivotFormulasType.Id & "," & ExcelPivotItemType.Id & "," & ExcelPivotItemListType.Id & "," &
                ExcelPivotItemsType.Id & "," & ExcelPivotLayoutType.Id & "," & ExcelPivotLineType.Id & "," & ExcelPivotLineCellsType.Id & "," &
                ExcelPivotLinesType.Id & "," & ExcelPivotTableType.Id & "," & ExcelPivotTablesType.Id & "," & ExcelPlotAreaType.Id & "," &
                ExcelPointType.Id & "," & ExcelPointsType.Id & "," & ExcelPublishObjectType.Id & "," & ExcelPublishObjectsType.Id & "," &
                ExcelQueryTableType.Id & "," & ExcelQueryTablesType.Id & "," & ExcelRangeType.Id & "," & ExcelRangesType.Id & "," &
                ExcelRecentFileType.Id & "," & ExcelRecentFilesType.Id & "," & ExcelRectangularGradientType.Id & "," & ExcelResearchType.Id & "," &
                ExcelRoutingSlipType.Id & "," & ExcelScenarioType.Id & "," & ExcelScenariosType.Id & "," & ExcelSeriesType.Id & "," &
                ExcelSeriesCollectionType.Id & "," & ExcelSeriesLinesType.Id & "," & ExcelServerViewableItemsType.Id & "," & ExcelShadowFormatType.Id & "," &
                ExcelShapeType.Id & "," & ExcelShapeNodeType.Id & "," & ExcelShapeNodesType.Id & "," & ExcelShapeRangeType.Id & "," &
                ExcelShapesType.Id & "," & ExcelSheetsType.Id & "," & ExcelSheetViewsType.Id & "," & ExcelSmartTagType.Id & "," &
                ExcelSmartTagActionType.Id & "," & ExcelSmartTagActionsType.Id & "," & ExcelSmartTagOptionsType.Id & "," & ExcelSmartTagRecognizerType.Id & "," &
                ExcelSmartTagRecognizersType.Id & "," & ExcelSmartTagsType.Id & "," & ExcelSortType.Id & "," & ExcelSortFieldType.Id & "," &
                ExcelSortFieldsType.Id & "," & ExcelSoundNoteType.Id & "," & ExcelStyleType.Id & "," & ExcelStylesType.Id & "," &
                ExcelTabType.Id & "," & ExcelTableStyleType.Id & "," & ExcelTableStyleElementType.Id & "," & ExcelTableStyleElementsType.Id & "," &
                ExcelTableStylesType.Id & "," & ExcelTextEffectFormatType.Id & "," & ExcelTextFrameType.Id & "," & ExcelTextFrame2Type.Id & "," &
                ExcelThreeDFormatType.Id & "," & ExcelTickLabelsType.Id & "," & ExcelTop10Type.Id & "," & ExcelTreeviewControlType.Id & "," &
                ExcelTrendlineType.Id & "," & ExcelTrendlinesType.Id & "," & ExcelUniqueValuesType.Id & "," & ExcelUpBarsType.Id & "," &
                ExcelUsedObjectsType.Id & "," & ExcelValidationType.Id & "," & ExcelVPageBreakType.Id & "," & ExcelVPageBreaksType.Id & "," &
                ExcelWallsType.Id & "," & ExcelWatchType.Id & "," & ExcelWatchesType.Id & "," & ExcelWebOptionsType.Id & "," &
                ExcelWindowType.Id & "," & ExcelWindowsType.Id & "," & ExcelWorkbookType.Id & "," & ExcelWorkbookConnectionType.Id & "," &
                ExcelWorkbooksType.Id & "," & ExcelWorksheetType.Id & "," & ExcelWorksheetFunctionType.Id & "," & ExcelWorksheetsType.Id & "," &
                ExcelWorksheetViewType.Id & "," & ExcelXmlDataBindingType.Id & "," & ExcelXmlMapType.Id & "," & ExcelXmlMapsType.Id & "," &
                ExcelXmlNamespaceType.Id & "," & ExcelXmlNamespacesType.Id & "," & ExcelXmlSchemaType.Id & "," & ExcelXmlSchemasType.Id & "," &
                ExcelXPathType.Id
        End Get
    End Property

    ''' <summary>
    ''' Lists both kinds of result the nested actions produce. Most wrap the application with
    ''' ExcelApplicationType, but the adjustments action wraps it with ObjectType, so both ids
    ''' appear here, joined by a bare comma.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelApplicationType.Id & "," & ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance. TypeId returns this same value, so
    ''' changing the string here changes both.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.application"
        End Get
    End Property

    ''' <summary>
    ''' Instance view of the shared Id, as the base class requires.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Returns one key rather than a comma-joined list, unlike the id properties above.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "application"
        End Get
    End Property

    ''' <summary>
    ''' Steps from an above-average conditional format object to its application. The constructor
    ''' gives the base class the action name, the attributes, the subject type id and the result
    ''' type id. CanHandle tests that same subject id, so if one of them is changed the other must
    ''' change with it.
    ''' </summary>
    Public Class action_aboveaverage_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The first argument is the action name and the last two are the subject and result
            ' type ids. Every nested action below follows this argument order.
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, ExcelApplicationType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced an above-average result. It reads
        ''' accessor.prev.result with no null check, so it expects that a preceding step exists and
        ''' has a result.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is a plain string equality test on type ids. A result tagged with any other id,
            ' even a related conditional-format type, is rejected.
            Return (accessor.prev.result.TypeId = ExcelAboveAverageType.Id)
        End Function

        ''' <summary>
        ''' Builds its result by following the previous object's Application property and wrapping
        ''' what comes back as an Excel application. It relies on CanHandle having checked the
        ''' subject type first.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Takes the raw object out of the previous step's wrapped result.
            Dim prevObj As Object = accessor.prev.result.Obj
            ' This is a late-bound call. Because prevObj is typed Object, the Application member
            ' is found at run time, and an object without that member raises a
            ' MissingMemberException here instead of failing at compile time.
            Dim application As Object = prevObj.Application
            ' Wrapping tags the value with the application type id. action_application_application
            ' checks for that id when a further step follows.
            accessor.result = ExcelApplicationType.Result(application)
            ' Marks the step as completed. The same result is stored on the accessor and also
            ' returned, so a caller can use either one.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same shape as the above-average action, but keyed on ExcelActionType. The name "action"
    ''' passed to the base constructor and the id in CanHandle must name the same subject.
    ''' </summary>
    Public Class action_action_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("action", attributes, ExcelActionType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only results tagged as a single action qualify. The actions collection has its own
            ' type id and its own action below.
            Return (accessor.prev.result.TypeId = ExcelActionType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The previous result's object must expose Application, or the late-bound read on the
            ' next line throws.
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles the actions collection rather than a single action. The subject id is
    ''' ExcelActionsType, which is distinct from ExcelActionType above.
    ''' </summary>
    Public Class action_actions_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("actions", attributes, ExcelActionsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An id match with the collection type is required. A single action result falls
            ' through to the action above.
            Return (accessor.prev.result.TypeId = ExcelActionsType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Steps from a single add-in object to its application, wrapped as ExcelApplicationType.
    ''' </summary>
    Public Class action_addin_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("addin", attributes, ExcelAddInType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = ExcelAddInType.Id)
        End Function

        ''' <summary>
        ''' The Application read is late-bound like the others, so a mismatch between the type id
        ''' and the real object shows up only at run time.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Add-ins collection variant. The subject is ExcelAddInsType, which is distinct from the
    ''' single ExcelAddInType above.
    ''' </summary>
    Public Class action_addins_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("addins", attributes, ExcelAddInsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The accepted previous type is the collection id, not the single add-in id.
            Return (accessor.prev.result.TypeId = ExcelAddInsType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Unlike its neighbours, this action declares ObjectType as its result and wraps with
    ''' ObjectType.Result. The application comes out tagged as a generic object, so the
    ''' application-to-application action will not accept it as a following step.
    ''' </summary>
    Public Class action_adjustments_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type id here is ObjectType.Id, not ExcelApplicationType.Id. This is why
            ' ResultTypeIds lists both ids.
            MyBase.New("adjustments", attributes, ExcelAdjustmentsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = ExcelAdjustmentsType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            ' The wrapper must match the result id given to the constructor. Wrapping this value
            ' as an Excel application would make it differ from what this action declares.
            accessor.result = ObjectType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' The subject and result types are both the application type, so this action can be applied to
    ''' its own output. It also accepts the application results produced by the other actions here,
    ''' except adjustments.
    ''' </summary>
    Public Class action_application_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any result tagged with the application id passes, whichever action produced it.
            Return (accessor.prev.result.TypeId = ExcelApplicationType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            ' Reads Application from an object that is already an application. The value is
            ' rewrapped under the same type id, so the step can repeat without changing the
            ' result's type.
            Dim application As Object = prevObj.Application
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Steps from an areas collection to its application.
    ''' </summary>
    Public Class action_areas_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("areas", attributes, ExcelAreasType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only the areas type id. A range result has a different id and is not matched
            ' here.
            Return (accessor.prev.result.TypeId = ExcelAreasType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Steps from an autocorrect object to its application, wrapped as ExcelApplicationType.
    ''' </summary>
    Public Class action_autocorrect_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = ExcelAutoCorrectType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The object is taken from the previous result as it is, with no cast, so the
            ' late-bound call on the next line is the first point where its real shape matters.
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Steps from an autofilter object to its application.
    ''' </summary>
    Public Class action_autofilter_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autofilter", attributes, ExcelAutoFilterType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the autofilter id qualifies. A filter or filters result has its own type id.
            Return (accessor.prev.result.TypeId = ExcelAutoFilterType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Steps from an autorecover object to its application.
    ''' </summary>
    Public Class action_autorecover_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autorecover", attributes, ExcelAutoRecoverType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = ExcelAutoRecoverType.Id)
        End Function

        ''' <summary>
        ''' Same flow as the other actions: unwrap, read Application, wrap as an application, mark
        ''' resolved, return.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Steps from an axes collection to its application. Its subject id differs from that of a
    ''' single axis.
    ''' </summary>
    Public Class action_axes_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axes", attributes, ExcelAxesType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' ExcelAxesType only. A single-axis result is handled by the next action.
            Return (accessor.prev.result.TypeId = ExcelAxesType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Single-axis variant, keyed on ExcelAxisType.
    ''' </summary>
    Public Class action_axis_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Rejects axes collections and axis titles, since each of those carries its own type
            ' id.
            Return (accessor.prev.result.TypeId = ExcelAxisType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Steps from an axis title to its application, keyed on ExcelAxisTitleType.
    ''' </summary>
    Public Class action_axistitle_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = ExcelAxisTitleType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The previous object must be the axis title itself, because CanHandle has just
            ' matched its id.
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Steps from a single border object to its application.
    ''' </summary>
    Public Class action_border_application 
        Inherits ElementResolverAction 

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("border", attributes, ExcelBorderType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a single-border result qualifies. The borders collection has a separate action
            ' with its own subject id.
            Return (accessor.prev.result.TypeId = ExcelBorderType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim application As Object = prevObj.Application
            ' The border's application is wrapped as ExcelApplicationType, matching the result id
            ' given to the constructor.
            accessor.result = ExcelApplicationType.Result(application)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Partial Public Class action_borders_application 
        Inherits ElementResolverAction 

        ''' <summary>
        ''' This is a partial class. This part holds only the constructor, which fixes the action
        ''' name "borders", the ExcelBordersType subject and the ExcelApplicationType result.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("borders", attributes, ExcelBordersType.Id, ExcelApplicationType.Id)
        End Sub

    End Class

End Class
