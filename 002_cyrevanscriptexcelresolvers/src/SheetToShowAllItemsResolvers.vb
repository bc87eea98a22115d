' Exposes members of late-bound Excel objects to the script engine as MEF-exported element
' resolvers, one resolver per member name, each holding nested actions that cover one subject type
' apiece. InitializeMetadata fills the inherited _actions list. For each step of a script path, an
' action's CanHandle compares the previous step's result TypeId with its own subject type. Its
' Execute then reads, writes or calls the member on prev.result.Obj, wraps the outcome in a typed
' result, stores it in accessor.result and sets accessor.resolved. SubjectTypeIds and
' ResultTypeIds give, as comma-joined strings, the type ids that the resolver's actions accept and
' produce.
Imports System.Runtime.InteropServices
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves the "Sheet" member from five subject types. The chart, dialog sheet, module and
''' worksheet view actions return a generic object result, while the publish object action returns a
''' string result, so ResultTypeIds lists both types.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SheetResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Handles the Sheet member when the previous step produced a chart view. It is read-only:
    ''' Execute never checks isSettingValue.
    ''' </summary>
    Public Class action_chartview_sheet
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The two ids passed to the base constructor are the type this action's CanHandle
            ' tests and the type its Execute produces; keep them in step if either changes.
            MyBase.New("chartview", attributes,
                       ExcelChartViewType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's TypeId decides the match, so Execute can assume
            ' prev.result.Obj came from a chart-view step. A previous step and its result must
            ' exist before this runs.
            If (accessor.prev.result.TypeId = ExcelChartViewType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sourceObj As Object = accessor.prev.result.Obj
            ' Obj is typed As Object, so this is a late-bound call: a missing or failing Sheet
            ' member surfaces at run time as an exception from the COM call, not at compile time.
            Dim obj As Object = sourceObj.Sheet
            ' Wrapped as a generic ObjectType result, so the next step sees ObjectType.Id rather
            ' than an Excel-specific type id. Only actions that accept ObjectType can follow it.
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same read-only Sheet lookup as the chart view action, but matched on the dialog sheet view
    ''' type.
    ''' </summary>
    Public Class action_dialogsheetview_sheet
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("dialogsheetview", attributes,
                       ExcelDialogSheetViewType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelDialogSheetViewType.Id) Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Identical body to the chart view Execute. Only the CanHandle type test differs, so
        ''' changes to one usually belong in all four view actions.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sourceObj As Object = accessor.prev.result.Obj
            Dim obj As Object = sourceObj.Sheet
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only Sheet lookup for a module view subject, returning a generic object result.
    ''' </summary>
    Public Class action_moduleview_sheet
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("moduleview", attributes,
                       ExcelModuleViewType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelModuleViewType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sourceObj As Object = accessor.prev.result.Obj
            Dim obj As Object = sourceObj.Sheet
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Sheet lookup for a publish object. Unlike the view actions, it declares StringType as its
    ''' result type.
    ''' </summary>
    Public Class action_publishobject_sheet
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("publishobject", attributes,
                       ExcelPublishObjectType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPublishObjectType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sourceObj As Object = accessor.prev.result.Obj
            Dim obj As Object = sourceObj.Sheet
            ' The late-bound value goes through CStr, so the result is text rather than a sheet
            ' object. A value CStr cannot convert throws InvalidCastException here.
            accessor.result = StringType.Result(CStr(obj))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only Sheet lookup for a worksheet view subject, returning a generic object result.
    ''' </summary>
    Public Class action_worksheetview_sheet
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetview", attributes,
                       ExcelWorksheetViewType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetViewType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sourceObj As Object = accessor.prev.result.Obj
            Dim obj As Object = sourceObj.Sheet
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Registers one instance of each nested action, all with ResolverActionAttributes.None. A new
    ''' subject type needs both a nested action here and its id added to SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_chartview_sheet As action_chartview_sheet = New action_chartview_sheet(ResolverActionAttributes.None)
        Me._actions.Add(a_chartview_sheet)

        Dim a_dialogsheetview_sheet As action_dialogsheetview_sheet = New action_dialogsheetview_sheet(ResolverActionAttributes.None)
        Me._actions.Add(a_dialogsheetview_sheet)

        Dim a_moduleview_sheet As action_moduleview_sheet = New action_moduleview_sheet(ResolverActionAttributes.None)
        Me._actions.Add(a_moduleview_sheet)

        Dim a_publishobject_sheet As action_publishobject_sheet = New action_publishobject_sheet(ResolverActionAttributes.None)
        Me._actions.Add(a_publishobject_sheet)

        Dim a_worksheetview_sheet As action_worksheetview_sheet = New action_worksheetview_sheet(ResolverActionAttributes.None)
        Me._actions.Add(a_worksheetview_sheet)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Sheet"
        End Get
    End Property
    ''' <summary>
    ''' Because every operand is a String, mixing &amp; and + gives the same result: VB evaluates
    ''' each ", " + id first, then joins with &amp;. The result is five ids separated by commas,
    ''' with no trailing comma.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartViewType.Id & "," _
                 + ExcelDialogSheetViewType.Id & "," _
                 + ExcelModuleViewType.Id & "," _
                 + ExcelPublishObjectType.Id & "," _
                 + ExcelWorksheetViewType.Id

        End Get
    End Property
    ''' <summary>
    ''' ObjectType covers the four view actions and StringType covers the publish object action.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id & "," _
                 + StringType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared so the id can be read without an instance. TypeId returns this same value, keeping
    ''' the static and instance ids identical.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sheet"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return SheetResolver.Id
        End Get
    End Property
    ''' <summary>
    ''' Key for the image shown for this resolver, the lowercase member name.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sheet"
        End Get
    End Property
End Class

''' <summary>
''' Resolves SheetsInNewWorkbook on the Excel application, supporting both reading and assigning an
''' integer value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SheetsInNewWorkbookResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Handles both directions in one Execute: accessor.isSettingValue selects assignment over
    ''' reading.
    ''' </summary>
    Public Class action_application_sheetsinnewworkbook
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes,
                       ExcelApplicationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Set branch. The script value arrives in accessor.value and is written to the
            ' application object.
            If accessor.isSettingValue Then
                ' The integer is first turned into text and then passed through
                ' ScriptUtils.UndoubleQuotes. For example, an IntegerVal of 3 becomes the string
                ' "3" before assignment.
                Dim value_0 As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim sourceObj_0 As Object = accessor.prev.result.Obj
                ' A String is assigned to the late-bound property, so any conversion to the
                ' property's own type happens inside the late-bound call and fails there if the
                ' text does not fit.
                sourceObj_0.SheetsInNewWorkbook = value_0
                ' After a set, the result stays the previous step's application result rather than
                ' the assigned value, and its TypeId is still the application type.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sourceObj As Object = accessor.prev.result.Obj
                ' Get branch: reads the current value through late binding.
                Dim obj As Object = sourceObj.SheetsInNewWorkbook
                ' The raw Object is handed to IntegerType.Result unconverted, so any coercion to
                ' an integer is left to that method.
                accessor.result = IntegerType.Result(obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a_application_sheetsinnewworkbook As action_application_sheetsinnewworkbook = New action_application_sheetsinnewworkbook(ResolverActionAttributes.None)
        Me._actions.Add(a_application_sheetsinnewworkbook)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SheetsInNewWorkbook"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sheetsinnewworkbook"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return SheetsInNewWorkbookResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sheetsinnewworkbook"
        End Get
    End Property
End Class

''' <summary>
''' Resolves the Sheets collection from either the application or a workbook. It derives from the
''' collection base class rather than AbstractExcelResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SheetsResolver
    Inherits AbstractExcelCollectionResolver
    ''' <summary>
    ''' Read-only Sheets access when the previous step is the Excel application.
    ''' </summary>
    Public Class action_application_sheets
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes,
                ExcelApplicationType.Id, ExcelSheetsType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sourceObj As Object = accessor.prev.result.Obj
            Dim obj As Object = sourceObj.Sheets
            ' Typed as ExcelSheetsType so later steps can match actions that accept the Sheets
            ' collection type.
            accessor.result = ExcelSheetsType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same lookup as the application action, but matched on a workbook subject. Both produce the
    ''' same ExcelSheetsType result.
    ''' </summary>
    Public Class action_workbook_sheets
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes,
                       ExcelWorkbookType.Id, ExcelSheetsType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sourceObj As Object = accessor.prev.result.Obj
            Dim obj As Object = sourceObj.Sheets
            accessor.result = ExcelSheetsType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Two actions with different subject types. Since each CanHandle tests a distinct type id, at
    ''' most one of them matches a given previous result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_application_sheets As action_application_sheets = New action_application_sheets(ResolverActionAttributes.None)
        Me._actions.Add(a_application_sheets)

        Dim a_workbook_sheets As action_workbook_sheets = New action_workbook_sheets(ResolverActionAttributes.None)
        Me._actions.Add(a_workbook_sheets)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Sheets"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joins the two subject ids with a single comma, in the same order the actions are
            ' registered.
            Return ExcelApplicationType.Id + "," + _
                ExcelWorkbookType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelSheetsType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sheets"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return SheetsResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sheets"
        End Get
    End Property
End Class

''' <summary>
''' Resolves the SheetViews collection from a window. It has one read-only action and derives from
''' the collection base class.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SheetViewsResolver
    Inherits AbstractExcelCollectionResolver
    ''' <summary>
    ''' Matches only when the previous step produced a window.
    ''' </summary>
    Public Class action_window_sheetviews
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes,
                ExcelWindowType.Id, ExcelSheetViewsType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWindowType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sourceObj As Object = accessor.prev.result.Obj
            ' Late-bound read; the returned collection object is passed on unchanged.
            Dim obj As Object = sourceObj.SheetViews
            ' Tagged ExcelSheetViewsType so later steps can resolve members of the sheet views
            ' collection.
            accessor.result = ExcelSheetViewsType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a_window_sheetviews As action_window_sheetviews = New action_window_sheetviews(ResolverActionAttributes.None)
        Me._actions.Add(a_window_sheetviews)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SheetViews"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelSheetViewsType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sheetviews"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return SheetViewsResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sheetviews"
        End Get
    End Property
End Class

''' <summary>
''' Resolves ShortcutKey on an Excel name as a readable and writable string.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ShortcutKeyResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Get and set share this action, selected by accessor.isSettingValue.
    ''' </summary>
    Public Class action_name_shortcutkey
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("name", attributes,
                       ExcelNameType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelNameType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The string value is passed through ScriptUtils.UndoubleQuotes before being
                ' assigned. Unlike the integer and boolean setters, no CStr conversion is needed
                ' because StrVal is already a String.
                Dim value_0 As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim sourceObj_0 As Object = accessor.prev.result.Obj
                ' Late-bound assignment on the name object; any rejection of the value by the
                ' object surfaces here as an exception.
                sourceObj_0.ShortcutKey = value_0
                ' After a set, the result remains the name object from the previous step, not the
                ' key text.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sourceObj As Object = accessor.prev.result.Obj
                Dim obj As Object = sourceObj.ShortcutKey
                ' The value is read back through CStr, so a non-text value is converted, or throws
                ' InvalidCastException if it cannot be.
                accessor.result = StringType.Result(CStr(obj))
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim a_name_shortcutkey As action_name_shortcutkey = New action_name_shortcutkey(ResolverActionAttributes.None)
        Me._actions.Add(a_name_shortcutkey)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShortcutKey"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelNameType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.shortcutkey"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ShortcutKeyResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "shortcutkey"
        End Get
    End Property
End Class

''' <summary>
''' Exposes ShowAllData as a method call rather than a property, on either an AutoFilter or a
''' worksheet. Both actions return an empty result.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ShowAllDataResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Calls ShowAllData on an AutoFilter subject. There is no setter branch; running this step
    ''' always invokes the method.
    ''' </summary>
    Public Class action_autofilter_showalldata
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autofilter", attributes,
                       ExcelAutoFilterType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelAutoFilterType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sourceObj As Object = accessor.prev.result.Obj
            ' Invoked with no arguments through late binding. Any error it raises propagates out
            ' of Execute before a result is set.
            sourceObj.ShowAllData()
            ' The result is always EmptyType, matching ResultTypeIds, so nothing typed is
            ' available to a following step.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same ShowAllData call as the AutoFilter action, matched on a worksheet subject.
    ''' </summary>
    Public Class action_worksheet_showalldata
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes,
                       ExcelWorksheetType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sourceObj As Object = accessor.prev.result.Obj
            ' Late-bound method call on the worksheet, with the same empty result and error
            ' behaviour as the AutoFilter action.
            sourceObj.ShowAllData()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers the AutoFilter and worksheet actions; their subject type ids appear in the same
    ''' order in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_autofilter_showalldata As action_autofilter_showalldata = New action_autofilter_showalldata(ResolverActionAttributes.None)
        Me._actions.Add(a_autofilter_showalldata)

        Dim a_worksheet_showalldata As action_worksheet_showalldata = New action_worksheet_showalldata(ResolverActionAttributes.None)
        Me._actions.Add(a_worksheet_showalldata)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowAllData"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAutoFilterType.Id + "," +
                   ExcelWorksheetType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showalldata"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ShowAllDataResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showalldata"
        End Get
    End Property
End Class

''' <summary>
''' Resolves ShowAllItems on a pivot field as a readable and writable boolean.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ShowAllItemsResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Handles both reading and assigning ShowAllItems, chosen by accessor.isSettingValue.
    ''' </summary>
    Public Class action_pivotfield_showallitems
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes,
                       ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' CStr of a Boolean yields "True" or "False", and that text is passed through
                ' ScriptUtils.UndoubleQuotes. For example, a BooleanVal of True is assigned as the
                ' string "True".
                Dim value_0 As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim sourceObj_0 As Object = accessor.prev.result.Obj
                ' A String is assigned to the late-bound property, so converting it back to a
                ' boolean happens inside that call.
                sourceObj_0.ShowAllItems = value_0
                ' After a set, the result stays the pivot field result from the previous step, not
                ' the boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sourceObj As Object = accessor.prev.result.Obj
                Dim obj As Object = sourceObj.ShowAllItems
                ' The raw late-bound value goes to BooleanType.Result without conversion here.
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a_pivotfield_showallitems As action_pivotfield_showallitems = New action_pivotfield_showallitems(ResolverActionAttributes.None)
        Me._actions.Add(a_pivotfield_showallitems)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowAllItems"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showallitems"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ShowAllItemsResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showallitems"
        End Get
    End Property
End Class
