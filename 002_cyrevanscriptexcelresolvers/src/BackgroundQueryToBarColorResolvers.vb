' Each class here plugs one Excel object-model member into the script engine. Each exports itself
' through MEF as an IElementResolver. In InitializeMetadata it registers one nested action per
' subject type. An action's CanHandle compares the TypeId of the previous step's result
' (accessor.prev.result) with its own subject type, and Execute then works on that result's Obj
' through late binding. Reads wrap the member's value in the result type's Result factory, and
' writes assign the value and pass the previous result through unchanged. BackWall, BahtText and
' BarColor have no write branch, and every Execute marks accessor.resolved before returning
' accessor.result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF Export attribute is how composition finds this resolver under the IElementResolver
''' contract; without it the class is never picked up, even though it compiles.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BackgroundQueryResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers four actions, one for each subject type in SubjectTypeIds. They are added to
    ''' _actions in this order, and each action's CanHandle tests a different type id constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' ResolverActionAttributes.None is passed straight to the base action constructor; no
        ' action in this file passes any other value.
        Dim action_odbcconnection_backgroundquery As New action_odbcconnection_backgroundquery(ResolverActionAttributes.None)
        _actions.Add(action_odbcconnection_backgroundquery)

        Dim action_oledbconnection_backgroundquery As New action_oledbconnection_backgroundquery(ResolverActionAttributes.None)
        _actions.Add(action_oledbconnection_backgroundquery)

        Dim action_pivotcache_backgroundquery As New action_pivotcache_backgroundquery(ResolverActionAttributes.None)
        _actions.Add(action_pivotcache_backgroundquery)

        Dim action_querytable_backgroundquery As New action_querytable_backgroundquery(ResolverActionAttributes.None)
        _actions.Add(action_querytable_backgroundquery)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BackgroundQuery"
        End Get
    End Property

    ''' <summary>
    ''' Joins the four subject type ids with commas and no spaces, in the same order the actions are
    ''' registered. When an action is added or removed in InitializeMetadata, this list should
    ''' change with it.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelODBCConnectionType.Id & "," & ExcelOLEDBConnectionType.Id & "," & ExcelPivotCacheType.Id & "," & ExcelQueryTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' A single result type id; it is the same BooleanType.Id that each nested action passes to its
    ''' base constructor as its result type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can name this resolver's id without an instance; TypeId below returns
    ''' the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.backgroundquery"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "backgroundquery"
        End Get
    End Property

    ''' <summary>
    ''' Handles the member when the previous step produced an ODBC connection; the other three
    ''' nested classes repeat this logic for their own subject types.
    ''' </summary>
    Public Class action_odbcconnection_backgroundquery
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor takes a subject name, the attributes, the subject type id this
            ' action accepts and the result type id it produces.
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Only accessor.prev.result.TypeId is consulted; resolver, scope and context are ignored.
        ''' There is no null check, so accessor.prev and its result must already be set when this is
        ''' called.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelODBCConnectionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The same action serves both directions: isSettingValue selects the assignment
            ' branch, and otherwise the current value is read.
            If (accessor.isSettingValue) Then
                ' The boolean argument is passed through UndoubleQuotes and kept as a String; any
                ' conversion to the property's own type is left to the late-bound assignment
                ' below.
                Dim val2 As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                'Lets set value for back ground query
                Dim obj As Object = accessor.prev.result.Obj
                ' obj is typed Object, so this is a late-bound member access and needs Option
                ' Strict Off. If the object lacks the member or rejects the value, the exception
                ' propagates out of Execute.
                obj.BackgroundQuery = val2
                'Result
                accessor.result = accessor.prev.result
                ' After a set, the step yields the connection it was given, not the assigned
                ' value, so a further step in the chain still sees an ODBC connection type id.
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim backgroundquery = obj.BackgroundQuery
                ' The raw late-bound value is wrapped as a Boolean-typed result so later steps can
                ' match on BooleanType.Id.
                accessor.result = BooleanType.Result(backgroundquery)
                accessor.resolved = True
            End If

            ' Returns the same object stored in accessor.result, so callers may use either the
            ' return value or the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read/set logic as the ODBC action, applied when the previous result is an OLE DB
    ''' connection.
    ''' </summary>
    Public Class action_oledbconnection_backgroundquery
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' As in the ODBC action, the value reaches the property as an un-quoted String
                ' rather than a Boolean.
                Dim val2 As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                'Lets set value for back ground query
                Dim obj As Object = accessor.prev.result.Obj
                obj.BackgroundQuery = val2
                'Result
                accessor.result = accessor.prev.result
                ' The OLE DB connection itself is the step's result after a set.
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim backgroundquery = obj.BackgroundQuery
                accessor.result = BooleanType.Result(backgroundquery)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same logic again, matched on the pivot cache type id.
    ''' </summary>
    Public Class action_pivotcache_backgroundquery
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotCacheType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim val2 As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                'Lets set value for back ground query
                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound assignment on the pivot cache object; a failure here surfaces as an
                ' exception from Execute.
                obj.BackgroundQuery = val2
                'Result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim backgroundquery = obj.BackgroundQuery
                accessor.result = BooleanType.Result(backgroundquery)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same logic again, matched on the query table type id.
    ''' </summary>
    Public Class action_querytable_backgroundquery
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelQueryTableType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim val2 As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                'Lets set value for back ground query
                Dim obj As Object = accessor.prev.result.Obj
                obj.BackgroundQuery = val2
                'Result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim backgroundquery = obj.BackgroundQuery
                ' The query table's current value becomes a Boolean-typed result.
                accessor.result = BooleanType.Result(backgroundquery)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Exposes Background on fonts only; SubjectTypeIds holds a single id, so there is no
''' comma-separated list here.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BackgroundResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_font_background As New action_font_background(ResolverActionAttributes.None)
        _actions.Add(action_font_background)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Background"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFontType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is declared as the generic object type, so later steps receive an untyped
            ' wrapper rather than a specific type id.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.background"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "background"
        End Get
    End Property

    ''' <summary>
    ''' The font action follows the same read/set pattern as the actions above, but its set value
    ''' comes from AnyVal instead of BooleanVal.
    ''' </summary>
    Public Class action_font_background
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font", attributes, ExcelFontType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelFontType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' AnyVal is un-quoted and passed on as a String; no type check is made before the
                ' assignment.
                Dim val2 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                'Lets set value for background
                Dim obj As Object = accessor.prev.result.Obj
                obj.Background = val2
                'Result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim background = obj.Background
                ' ObjectType.Result wraps whatever the late-bound read returned, without
                ' converting it.
                accessor.result = ObjectType.Result(background)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Serves two subject types, shapes and shape ranges, through two separately registered actions.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BackgroundStyleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_shape_backgroundstyle As New action_shape_backgroundstyle(ResolverActionAttributes.None)
        _actions.Add(action_shape_backgroundstyle)

        Dim action_shaperange_backgroundstyle As New action_shaperange_backgroundstyle(ResolverActionAttributes.None)
        _actions.Add(action_shaperange_backgroundstyle)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BackgroundStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' With two ids the list has one comma: the shape id, a comma, then the shape range id,
            ' in the registration order of InitializeMetadata.
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Both actions declare this Office enumeration type as their result type, matching
            ' this single id.
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.backgroundstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "backgroundstyle"
        End Get
    End Property

    Public Class action_shape_backgroundstyle
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Accepts shapes and produces the background-style enumeration type; the shape range
            ' action differs only in its subject name and type id.
            MyBase.New("shape", attributes, ExcelShapeType.Id, OfficeMsoBackgroundStyleIndexType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelShapeType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' Even though the result type is an enumeration, the set value is read from AnyVal
                ' and passed as a String.
                Dim val2 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                'Lets set value for background style
                Dim obj As Object = accessor.prev.result.Obj
                obj.BackgroundStyle = val2
                'Result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim backgroundstyle = obj.BackgroundStyle
                ' The read value is wrapped by the enumeration type's Result factory, so later
                ' steps can match on OfficeMsoBackgroundStyleIndexType.Id.
                accessor.result = OfficeMsoBackgroundStyleIndexType.Result(backgroundstyle)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_shaperange_backgroundstyle
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same as the shape action, registered for shape ranges.
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, OfficeMsoBackgroundStyleIndexType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelShapeRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim val2 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                'Lets set value for background style
                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound assignment on the shape range; the object decides how to apply the
                ' value to its members.
                obj.BackgroundStyle = val2
                'Result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim backgroundstyle = obj.BackgroundStyle
                ' Wraps the shape range's current style in the same enumeration result type as the
                ' shape action.
                accessor.result = OfficeMsoBackgroundStyleIndexType.Result(backgroundstyle)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Exposes BackWall on charts as a navigation step that yields a walls object; it has no set
''' branch.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BackWallResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_chart_backwall As New action_chart_backwall(ResolverActionAttributes.None)
        _actions.Add(action_chart_backwall)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BackWall"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is the walls type, so a chain can continue from the back wall with
            ' resolvers whose subject is ExcelWallsType.
            Return ExcelWallsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.backwall"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "backwall"
        End Get
    End Property

    Public Class action_chart_backwall
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelWallsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' There is no isSettingValue check, so a request marked as a set still only reads BackWall
        ''' and never assigns anything.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim backwall = obj.BackWall
            ' Wrapping with ExcelWallsType.Result gives the next step a TypeId that walls-based
            ' actions can match in their CanHandle.
            accessor.result = ExcelWallsType.Result(backwall)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Exposes Backward2 on trendlines as a Double, readable and settable.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class Backward2Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_trendline_backward2 As New action_trendline_backward2(ResolverActionAttributes.None)
        _actions.Add(action_trendline_backward2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Backward2"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelTrendlineType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.backward2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "backward2"
        End Get
    End Property

    Public Class action_trendline_backward2
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject is the trendline type and result is DoubleType, matching SubjectTypeIds and
        ''' ResultTypeIds below.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelTrendlineType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Unlike the string-based setters in this file, this branch reads the value without
            ' UndoubleQuotes.
            If (accessor.isSettingValue) Then
                ' DoubleVal is kept as a Double, and the late-bound set does any conversion.
                Dim val2 As Double = accessor.value.DoubleVal
                'Lets set value for backward2
                Dim obj As Object = accessor.prev.result.Obj
                obj.Backward2 = val2
                'Result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim backward2 = obj.Backward2
                ' DoubleType.Result wraps the late-bound value read from the trendline.
                accessor.result = DoubleType.Result(backward2)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Exposes the BahtText worksheet function: a method call that takes one argument, not a property,
''' so it has no set branch.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BahtTextResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The action is created first, then given its parameter, and only then added to _actions, so
    ''' it is registered with its parameter list already filled in.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_bahttext As New action_worksheetfunction_bahttext(ResolverActionAttributes.None)
        'arg #1
        Dim parameter_arg1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        ' Parameters are attached to the action itself, not to the resolver, so each action
        ' carries its own argument list.
        action_worksheetfunction_bahttext.Add(parameter_arg1)

        _actions.Add(action_worksheetfunction_bahttext)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BahtText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.bahttext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "bahttext"
        End Get
    End Property

    Public Class action_worksheetfunction_bahttext
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads the argument from accessor.param1; the declared parameter list above is not
        ''' consulted here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' ParseAccessorParam turns the raw accessor parameter into a value for the late-bound
            ' call; its result is typed Object, so no Double conversion is forced here.
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Calls BahtText on the worksheet function object through late binding, passing the
            ' parsed argument; errors raised by the call propagate to the caller.
            Dim bahttext = obj.BahtText(param1)
            ' CStr converts the late-bound return value before it is wrapped as a String-typed
            ' result.
            accessor.result = StringType.Result(CStr(bahttext))
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Exposes BarColor on data bars as a read-only step that returns an untyped object.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BarColorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_databar_barcolor As New action_databar_barcolor(ResolverActionAttributes.None)
        _actions.Add(action_databar_barcolor)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BarColor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' A single subject type: only data bars are accepted.
            Return ExcelDatabarType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.barcolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "barcolor"
        End Get
    End Property

    Public Class action_databar_barcolor
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelDatabarType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' There is no isSettingValue branch, so a set request only performs the read below.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim barcolor = obj.BarColor
            ' ObjectType.Result wraps the returned color object as-is, so later steps see the
            ' generic object type id rather than a color-specific one.
            accessor.result = ObjectType.Result(barcolor)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
