' Exposes four script elements that read, write or invoke refresh-related members on Excel objects
' produced by the previous step of a script chain. Each resolver class is exported through MEF as
' an IElementResolver, and its InitializeMetadata fills the inherited _actions list with one
' nested action per subject type. An action's CanHandle looks at accessor.prev.result and accepts
' it only when its TypeId equals that action's subject type. Execute then works on
' accessor.prev.result.Obj through late binding, stores a typed wrapper in accessor.result, sets
' accessor.resolved and returns that same wrapper.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

#Region "Action Classes..."

''' <summary>
''' Resolves RefreshPeriod on ODBC connections, OLEDB connections, pivot caches and query tables,
''' supporting both reading and assignment, with the value carried as an integer.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RefreshPeriodResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each of the four actions compares against a different subject type id in CanHandle, so any
    ''' one subject is accepted by at most one of them.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim odbcAction As New RefreshPeriodResolver.action_odbcconnection_refreshperiod(ResolverActionAttributes.None)
        _actions.Add(odbcAction)
        Dim oledbAction As New RefreshPeriodResolver.action_oledbconnection_refreshperiod(ResolverActionAttributes.None)
        _actions.Add(oledbAction)
        Dim pivotCacheAction As New RefreshPeriodResolver.action_pivotcache_refreshperiod(ResolverActionAttributes.None)
        _actions.Add(pivotCacheAction)
        Dim queryTableAction As New RefreshPeriodResolver.action_querytable_refreshperiod(ResolverActionAttributes.None)
        _actions.Add(queryTableAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RefreshPeriod"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list that matches the subject types of the four actions registered above, in
    ''' the same order.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelODBCConnectionType.Id & "," & ExcelOLEDBConnectionType.Id & "," & ExcelPivotCacheType.Id & "," & ExcelQueryTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' A single id, because every action of this element wraps its read result with IntegerType.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the element key can be read without an instance; TypeId below returns the same
    ''' string from an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.refreshperiod"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "refreshperiod"
        End Get
    End Property

    ''' <summary>
    ''' excel.refreshperiod on ODBCConnection
    ''' </summary>
    Public Class action_odbcconnection_refreshperiod
        Inherits ElementResolverAction

        ''' <summary>
        ''' Passes the action name, the ODBC connection subject type and the integer result type to
        ''' the base action.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The test depends only on the previous step's result type; accessor.prev and its result
        ''' are dereferenced with no null check, so they must be set before this is called.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' isSettingValue selects between assigning the property and reading it; both paths set
        ''' resolved and return accessor.result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' CStr gives the integer's decimal text, so a script value of 30 becomes "30"
                ' before it is passed to UndoubleQuotes.
                Dim text = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim obj As Object = accessor.prev.result.Obj
                ' obj is typed Object, so this assignment is late-bound: RefreshPeriod is looked
                ' up at run time, and any conversion from the string to the property's own type
                ' also happens then.
                obj.RefreshPeriod = text
                ' An assignment yields the subject itself rather than the new value, so a
                ' following step in the chain keeps working on the same connection.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim v = obj.RefreshPeriod
                ' Wraps the raw property value as an integer result, matching the IntegerType.Id
                ' given to the constructor.
                accessor.result = IntegerType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' excel.refreshperiod on OLEDBConnection
    ''' </summary>
    Public Class action_oledbconnection_refreshperiod
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same shape as the ODBC action, but registered for OLEDB connection subjects.
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced an OLEDB connection.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same get/set logic as the ODBC action: assignment writes the integer's text through late
        ''' binding and returns the connection, and reading wraps RefreshPeriod as an integer.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim text = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim obj As Object = accessor.prev.result.Obj
                obj.RefreshPeriod = text
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim v = obj.RefreshPeriod
                accessor.result = IntegerType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' excel.refreshperiod on PivotCache
    ''' </summary>
    Public Class action_pivotcache_refreshperiod
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registered for pivot cache subjects, again with an integer result type.
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced a pivot cache.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Identical get/set flow to the connection actions, applied late-bound to the pivot cache
        ''' object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim text = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim obj As Object = accessor.prev.result.Obj
                obj.RefreshPeriod = text
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim v = obj.RefreshPeriod
                accessor.result = IntegerType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' excel.refreshperiod on QueryTable
    ''' </summary>
    Public Class action_querytable_refreshperiod
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registered for query table subjects with an integer result type.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced a query table.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Identical get/set flow: assigning returns the query table for further chaining, and
        ''' reading returns RefreshPeriod as an integer result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim text = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim obj As Object = accessor.prev.result.Obj
                obj.RefreshPeriod = text
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim v = obj.RefreshPeriod
                accessor.result = IntegerType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolves Refresh on eight kinds of subject; most actions discard what Refresh returns, while the
''' query table and XML data binding actions wrap it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RefreshResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' All eight actions use distinct subject type ids; only the query table action declares a
    ''' parameter, and it is added before that action joins _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim chartAction As New RefreshResolver.action_chart_refresh(ResolverActionAttributes.None)
        _actions.Add(chartAction)
        Dim listObjectAction As New RefreshResolver.action_listobject_refresh(ResolverActionAttributes.None)
        _actions.Add(listObjectAction)
        Dim odbcAction As New RefreshResolver.action_odbcconnection_refresh(ResolverActionAttributes.None)
        _actions.Add(odbcAction)
        Dim oledbAction As New RefreshResolver.action_oledbconnection_refresh(ResolverActionAttributes.None)
        _actions.Add(oledbAction)
        Dim pivotCacheAction As New RefreshResolver.action_pivotcache_refresh(ResolverActionAttributes.None)
        _actions.Add(pivotCacheAction)
        Dim queryTableAction As New RefreshResolver.action_querytable_refresh(ResolverActionAttributes.None)
        ' Declared with ObjectType.Id, so the argument is not restricted to one script type; the
        ' third constructor argument is given as False.
        Dim backgroundQueryParam As New ElementResolverParameter("BackgroundQuery", ObjectType.Id, False)
        queryTableAction.Add(backgroundQueryParam)
        _actions.Add(queryTableAction)
        Dim workbookConnectionAction As New RefreshResolver.action_workbookconnection_refresh(ResolverActionAttributes.None)
        _actions.Add(workbookConnectionAction)
        Dim xmlDataBindingAction As New RefreshResolver.action_xmldatabinding_refresh(ResolverActionAttributes.None)
        _actions.Add(xmlDataBindingAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Refresh"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Matches the subject types of the eight registered actions, in registration order.
            Return ExcelChartType.Id & "," & ExcelListObjectType.Id & "," & ExcelODBCConnectionType.Id & "," & ExcelOLEDBConnectionType.Id & "," & ExcelPivotCacheType.Id & "," & ExcelQueryTableType.Id & "," & ExcelWorkbookConnectionType.Id & "," & ExcelXmlDataBindingType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Boolean covers the query table action and the XML import result covers the XML data
            ' binding action; the other actions produce EmptyType results.
            Return BooleanType.Id & "," & ExcelXlXmlImportResultType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.refresh"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "refresh"
        End Get
    End Property

    ''' <summary>
    ''' excel.refresh on Chart
    ''' </summary>
    Public Class action_chart_refresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' EmptyType.Id as result type, because this action runs Refresh for its effect and
            ' hands the script an empty value.
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced a chart.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Refresh is called late-bound and any return value is ignored; the result is always
        ''' EmptyType.Result(), so nothing further can be chained on the chart from here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            obj.Refresh()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' excel.refresh on ListObject
    ''' </summary>
    Public Class action_listobject_refresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced a list object.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same as the chart action: a late-bound Refresh with no arguments, followed by an empty
        ''' result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            obj.Refresh()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' excel.refresh on ODBCConnection
    ''' </summary>
    Public Class action_odbcconnection_refresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced an ODBC connection.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Calls Refresh with no arguments and returns an empty result; any exception thrown by the
        ''' late-bound call propagates out of Execute before resolved is set.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            obj.Refresh()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' excel.refresh on OLEDBConnection
    ''' </summary>
    Public Class action_oledbconnection_refresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced an OLEDB connection.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' A no-argument Refresh followed by an empty result, as for the other connection types.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            obj.Refresh()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' excel.refresh on PivotCache
    ''' </summary>
    Public Class action_pivotcache_refresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced a pivot cache.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' A no-argument Refresh followed by an empty result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            obj.Refresh()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' excel.refresh on QueryTable
    ''' </summary>
    Public Class action_querytable_refresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Unlike the other Refresh actions, this one declares a Boolean result, because
            ' Execute keeps the value that Refresh returns.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced a query table.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Chooses the call by the number of script arguments: none calls Refresh() and one calls
        ''' Refresh with the optional BackgroundQuery value. With any other count neither branch
        ''' runs, resolved is left as it was, and the existing accessor.result is returned
        ''' unchanged.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' The returned value is captured here, unlike in the empty-result actions, so it
                ' can be wrapped as a Boolean.
                Dim v = obj.Refresh()
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' The late-bound Refresh receives whatever ParseAccessorParam returns for param1,
                ' not the raw accessor parameter.
                Dim code As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v = obj.Refresh(code)
                ' Wraps the same way as the no-argument branch, so both forms give the script a
                ' Boolean result.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' excel.refresh on WorkbookConnection
    ''' </summary>
    Public Class action_workbookconnection_refresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registered for workbook connection subjects with an empty result type.
            MyBase.New("workbookconnection", attributes, ExcelWorkbookConnectionType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced a workbook connection.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' A no-argument Refresh followed by an empty result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            obj.Refresh()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' excel.refresh on XmlDataBinding
    ''' </summary>
    Public Class action_xmldatabinding_refresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type is the XML import result enumeration type instead of Boolean or
            ' empty.
            MyBase.New("xmldatabinding", attributes, ExcelXmlDataBindingType.Id, ExcelXlXmlImportResultType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced an XML data binding.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlDataBindingType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Keeps the value returned by Refresh and wraps it as an XlXmlImportResult, matching the
        ''' result type given to the constructor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim v = obj.Refresh()
            accessor.result = ExcelXlXmlImportResultType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolves RefreshStyle on query tables only; reading yields a cell insertion mode value, and
''' assignment writes a new value through late binding.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RefreshStyleResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single query table action, the only subject type listed below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim queryTableAction As New RefreshStyleResolver.action_querytable_refreshstyle(ResolverActionAttributes.None)
        _actions.Add(queryTableAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RefreshStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Reads are wrapped as an XlCellInsertionMode, so that is the only declared result
            ' type.
            Return ExcelXlCellInsertionModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.refreshstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "refreshstyle"
        End Get
    End Property

    ''' <summary>
    ''' excel.refreshstyle on QueryTable
    ''' </summary>
    Public Class action_querytable_refreshstyle
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelXlCellInsertionModeType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced a query table.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' isSettingValue selects assignment or reading; both paths set resolved and return
        ''' accessor.result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is used here rather than IntegerVal, so any script value is accepted; it
                ' is turned into text with CStr and then passed through UndoubleQuotes.
                Dim text = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj
                ' The assignment is late-bound, so the string is converted to the property's own
                ' type, or rejected, only at run time.
                obj.RefreshStyle = text
                ' Like the RefreshPeriod setters, an assignment returns the query table so the
                ' chain can continue on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim v = obj.RefreshStyle
                ' Wraps the raw property value as a cell insertion mode result, matching the
                ' constructor's declared result type.
                accessor.result = ExcelXlCellInsertionModeType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolves RefreshTable on pivot tables and returns the value it produces as a Boolean.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RefreshTableResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single pivot table action, matching the one subject type listed below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim pivotTableAction As New RefreshTableResolver.action_pivottable_refreshtable(ResolverActionAttributes.None)
        _actions.Add(pivotTableAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RefreshTable"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.refreshtable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "refreshtable"
        End Get
    End Property

    ''' <summary>
    ''' excel.refreshtable on PivotTable
    ''' </summary>
    Public Class action_pivottable_refreshtable
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step produced a pivot table.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' No isSettingValue check here, so every use runs the call. Written without parentheses,
        ''' the late-bound obj.RefreshTable is resolved at run time and invoked whether it is a
        ''' method or a property, and its value is wrapped with BooleanType.Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim v = obj.RefreshTable
            accessor.result = BooleanType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

#End Region
