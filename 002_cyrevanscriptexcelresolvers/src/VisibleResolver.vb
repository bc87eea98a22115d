' Provides the script engine's Visible property for 22 Excel object types. The class is exported
' through MEF under the IElementResolver contract, so a composition container can discover it.
' InitializeMetadata fills the inherited action list with one nested action per subject type, and
' those nested classes do the actual reading and writing. SubjectTypeIds and ResultTypeIds
' publish, as comma-separated strings, the subject types the actions match and the result types
' they return. Id, TypeId, Name and ImageKeys supply the resolver's identity strings.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.office


''' <summary>
''' The Export attribute registers the class under the IElementResolver contract rather than under
''' its own type, so importers see it only through that interface.
''' </summary>
<Export(GetType(IElementResolver))> Public Class VisibleResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Shared, so the identifier can be read without creating a resolver; TypeId returns this same
    ''' value for an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.visible"
        End Get
    End Property

    ''' <summary>
    ''' Registers one action per subject type, in the same order as the ids in SubjectTypeIds, so
    ''' the two lists correspond one to one. Every one of the 22 actions is built with
    ''' ResolverActionAttributes.ONLY_GET.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim applicationAction = New action_application_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(applicationAction)
        Dim chartAction = New action_chart_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(chartAction)
        Dim chartObjectAction = New action_chartobject_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(chartObjectAction)
        Dim chartObjectsAction = New action_chartobjects_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(chartObjectsAction)
        Dim chartsAction = New action_charts_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(chartsAction)
        Dim commentAction = New action_comment_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(commentAction)
        Dim fillFormatAction = New action_fillformat_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(fillFormatAction)
        Dim lineFormatAction = New action_lineformat_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(lineFormatAction)
        Dim nameAction = New action_name_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(nameAction)
        Dim oleObjectAction = New action_oleobject_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(oleObjectAction)
        Dim oleObjectsAction = New action_oleobjects_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(oleObjectsAction)
        Dim phoneticAction = New action_phonetic_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(phoneticAction)
        Dim phoneticsAction = New action_phonetics_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(phoneticsAction)
        Dim pivotItemAction = New action_pivotitem_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(pivotItemAction)
        Dim shadowFormatAction = New action_shadowformat_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(shadowFormatAction)
        Dim shapeAction = New action_shape_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(shapeAction)
        Dim shapeRangeAction = New action_shaperange_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(shapeRangeAction)
        Dim sheetsAction = New action_sheets_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(sheetsAction)
        Dim threeDFormatAction = New action_threedformat_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(threeDFormatAction)
        Dim windowAction = New action_window_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(windowAction)
        Dim worksheetAction = New action_worksheet_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(worksheetAction)
        Dim worksheetsAction = New action_worksheets_visible(ResolverActionAttributes.ONLY_GET)
        _actions.Add(worksheetsAction)
    End Sub

    ''' <summary>
    ''' "Visible" is the member that every action reads or writes, late-bound, on its subject
    ''' object.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Visible"
        End Get
    End Property

    ''' <summary>
    ''' Twenty-two ids joined by commas with no spaces, one per action. Each equals the subject id
    ''' that the action's CanHandle compares against; for example, the first entry,
    ''' ExcelApplicationType.Id, pairs with action_application_visible.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id & "," &
                ExcelChartType.Id & "," &
                ExcelChartObjectType.Id & "," &
                ExcelChartObjectsType.Id & "," &
                ExcelChartsType.Id & "," &
                ExcelCommentType.Id & "," &
                ExcelFillFormatType.Id & "," &
                ExcelLineFormatType.Id & "," &
                ExcelNameType.Id & "," &
                ExcelOLEObjectType.Id & "," &
                ExcelOLEObjectsType.Id & "," &
                ExcelPhoneticType.Id & "," &
                ExcelPhoneticsType.Id & "," &
                ExcelPivotItemType.Id & "," &
                ExcelShadowFormatType.Id & "," &
                ExcelShapeType.Id & "," &
                ExcelShapeRangeType.Id & "," &
                ExcelSheetsType.Id & "," &
                ExcelThreeDFormatType.Id & "," &
                ExcelWindowType.Id & "," &
                ExcelWorksheetType.Id & "," &
                ExcelWorksheetsType.Id
        End Get
    End Property

    ''' <summary>
    ''' Lists the four distinct result types the actions produce. BooleanType covers eleven subjects
    ''' such as application and window, ExcelXlSheetVisibilityType covers chart and worksheet,
    ''' ObjectType covers charts, sheets and worksheets, and OfficeMsoTriStateType covers the six
    ''' shape and format subjects. Each id appears once even though several actions share it.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id & "," &
                ExcelXlSheetVisibilityType.Id & "," &
                ObjectType.Id & "," &
                OfficeMsoTriStateType.Id
        End Get
    End Property

    ''' <summary>
    ''' Instance view of the shared Id, so a caller holding only the resolver still gets
    ''' "excel.visible".
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Single image key, shared by every subject type this resolver serves.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "visible"
        End Get
    End Property

End Class
