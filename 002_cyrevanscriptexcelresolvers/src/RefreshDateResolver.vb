' Gives scripts a RefreshDate value for four Excel subject kinds: ODBC connections, OLEDB
' connections, pivot caches and pivot tables. The resolver is exported through MEF as an
' IElementResolver, and InitializeMetadata registers one nested action per subject kind. Each
' action's CanHandle compares the previous element's result type id with its own subject id.
' Execute then reads RefreshDate from that element's object and stores a date result on the
' accessor. No Execute here checks accessor.isSettingValue, so every call reads the value.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RefreshDateResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each add appends to _actions, so the list holds the actions in this order, all created with
    ''' the Lcase attribute. Each subject id listed in SubjectTypeIds gets exactly one action here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_odbcconnection_refreshdate As New action_odbcconnection_refreshdate(ResolverActionAttributes.Lcase)
        _actions.Add(action_odbcconnection_refreshdate)
        Dim action_oledbconnection_refreshdate As New action_oledbconnection_refreshdate(ResolverActionAttributes.Lcase)
        _actions.Add(action_oledbconnection_refreshdate)
        Dim action_pivotcache_refreshdate As New action_pivotcache_refreshdate(ResolverActionAttributes.Lcase)
        _actions.Add(action_pivotcache_refreshdate)
        Dim action_pivottable_refreshdate As New action_pivottable_refreshdate(ResolverActionAttributes.Lcase)
        _actions.Add(action_pivottable_refreshdate)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RefreshDate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joins the four subject ids with commas, in the same order as the actions registered
            ' in InitializeMetadata. Adding a subject kind means adding both an action and an
            ' entry here.
            Return ExcelODBCConnectionType.Id & "," & ExcelOLEDBConnectionType.Id & "," & ExcelPivotCacheType.Id & "," & ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Every action in this resolver yields a date, so one result type id covers them all.
            Return DateType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so callers can get the resolver's id without an instance, and TypeId returns this
    ''' same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.refreshdate"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "refreshdate"
        End Get
    End Property

    ''' <summary>
    ''' Handles RefreshDate when the preceding element resolved to an ODBC connection.
    ''' </summary>
    Public Class action_odbcconnection_refreshdate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, DateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous element's result type id decides the match; the resolver, scope
            ' and context arguments are not used.
            If (accessor.prev.result.TypeId = ExcelODBCConnectionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResultObjExpr As Object = accessor.prev.result.Obj
            ' This is late-bound member access on Object: RefreshDate is looked up by name at run
            ' time. An object without that member raises a MissingMemberException when this runs,
            ' not at compile time.
            Dim result As Object = prevResultObjExpr.RefreshDate

            ' The raw value is wrapped as a date result and the accessor is marked resolved, so
            ' the same result is both stored on the accessor and returned.
            accessor.result = DateType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Uses the same read path as the ODBC action and is selected when the previous result is an
    ''' OLEDB connection.
    ''' </summary>
    Public Class action_oledbconnection_refreshdate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, DateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResultObjExpr As Object = accessor.prev.result.Obj
            Dim result As Object = prevResultObjExpr.RefreshDate

            accessor.result = DateType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Uses the same read path and is selected for a pivot cache subject.
    ''' </summary>
    Public Class action_pivotcache_refreshdate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, DateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotCacheType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResultObjExpr As Object = accessor.prev.result.Obj
            Dim result As Object = prevResultObjExpr.RefreshDate

            accessor.result = DateType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Uses the same read path and is selected for a pivot table subject.
    ''' </summary>
    Public Class action_pivottable_refreshdate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, DateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResultObjExpr As Object = accessor.prev.result.Obj
            Dim result As Object = prevResultObjExpr.RefreshDate

            accessor.result = DateType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
