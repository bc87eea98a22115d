' Exposes a RefreshOnFileOpen boolean that scripts can read and assign, for ODBC connections,
' OLEDB connections, pivot caches and query tables. InitializeMetadata registers four actions, one
' per subject kind. CanHandle picks among them by comparing the previous element's result type id
' with each action's subject id. All four Execute bodies are identical. On assignment they write
' the flag to the subject object and keep the subject as the result; otherwise they read the flag
' and return it as a boolean result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RefreshOnFileOpenResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The registration order matches the order of ids in SubjectTypeIds, and all four actions use
    ''' the Lcase attribute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_odbcconnection_refreshonfileopen As New action_odbcconnection_refreshonfileopen(ResolverActionAttributes.Lcase)
        _actions.Add(action_odbcconnection_refreshonfileopen)
        Dim action_oledbconnection_refreshonfileopen As New action_oledbconnection_refreshonfileopen(ResolverActionAttributes.Lcase)
        _actions.Add(action_oledbconnection_refreshonfileopen)
        Dim action_pivotcache_refreshonfileopen As New action_pivotcache_refreshonfileopen(ResolverActionAttributes.Lcase)
        _actions.Add(action_pivotcache_refreshonfileopen)
        Dim action_querytable_refreshonfileopen As New action_querytable_refreshonfileopen(ResolverActionAttributes.Lcase)
        _actions.Add(action_querytable_refreshonfileopen)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RefreshOnFileOpen"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joins four subject ids with commas; this set includes query tables but not pivot
            ' tables.
            Return ExcelODBCConnectionType.Id & "," & ExcelOLEDBConnectionType.Id & "," & ExcelPivotCacheType.Id & "," & ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' A read from any of the four actions produces a boolean result.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.refreshonfileopen"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "refreshonfileopen"
        End Get
    End Property

    ''' <summary>
    ''' Handles RefreshOnFileOpen when the previous element resolved to an ODBC connection.
    ''' </summary>
    Public Class action_odbcconnection_refreshonfileopen
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match rests only on the previous result's type id; resolver, scope and context
            ' are not consulted.
            If (accessor.prev.result.TypeId = ExcelODBCConnectionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue tells an assignment apart from a read of the same property.
            If (accessor.isSettingValue) Then
                ' CStr renders the incoming boolean as True or False, and
                ' ScriptUtils.UndoubleQuotes processes that text. The resulting String is assigned
                ' by late binding, which handles any conversion for the target property.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim prevResultObjExpr As Object = accessor.prev.result.Obj
                ' Writes straight to the underlying object; nothing is cached here, so a later
                ' read goes back to the object.
                prevResultObjExpr.RefreshOnFileOpen = value
                ' Keeps the subject as the result after assignment, so the accessor still holds
                ' the connection rather than the new flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevResultObjExpr As Object = accessor.prev.result.Obj
                ' A late-bound read: an object without RefreshOnFileOpen raises a
                ' MissingMemberException at run time.
                Dim result As Object = prevResultObjExpr.RefreshOnFileOpen
                ' The raw value is wrapped as a boolean result before the accessor is marked
                ' resolved.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Uses the same read and assign logic as the ODBC action and is selected for an OLEDB
    ''' connection subject.
    ''' </summary>
    Public Class action_oledbconnection_refreshonfileopen
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim prevResultObjExpr As Object = accessor.prev.result.Obj
                prevResultObjExpr.RefreshOnFileOpen = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevResultObjExpr As Object = accessor.prev.result.Obj
                Dim result As Object = prevResultObjExpr.RefreshOnFileOpen
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Uses the same read and assign logic and is selected for a pivot cache subject.
    ''' </summary>
    Public Class action_pivotcache_refreshonfileopen
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotCacheType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim prevResultObjExpr As Object = accessor.prev.result.Obj
                ' The pivot cache's object receives the converted text exactly as in the
                ' connection actions.
                prevResultObjExpr.RefreshOnFileOpen = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevResultObjExpr As Object = accessor.prev.result.Obj
                Dim result As Object = prevResultObjExpr.RefreshOnFileOpen
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Uses the same read and assign logic and is selected for a query table subject.
    ''' </summary>
    Public Class action_querytable_refreshonfileopen
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only the query table type id, so each subject kind maps to exactly one of
            ' the four actions.
            If (accessor.prev.result.TypeId = ExcelQueryTableType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim prevResultObjExpr As Object = accessor.prev.result.Obj
                prevResultObjExpr.RefreshOnFileOpen = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevResultObjExpr As Object = accessor.prev.result.Obj
                Dim result As Object = prevResultObjExpr.RefreshOnFileOpen
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
