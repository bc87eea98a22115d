' Exposes SourceDataFile of ODBC connections, OLE DB connections, pivot caches and query tables as
' a script string element. The exported resolver registers four nested actions, and each action's
' CanHandle accepts only a previous result of its own kind. Three of them read or assign the
' property through late binding: they return the subject after an assignment and a StringType
' result after a read. The pivot cache action only reads.
Imports System
Imports System.ComponentModel.Composition
Imports System.Runtime.InteropServices

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SourceDataFileResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registration mirrors SubjectTypeIds, with one action per listed Id; a new subject kind needs
    ''' both an action here and an Id there.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_odbcconnection_sourcedatafile As New action_odbcconnection_sourcedatafile(ResolverActionAttributes.None)
        Me._actions.Add(a_odbcconnection_sourcedatafile)
        Dim a_oledbconnection_sourcedatafile As New action_oledbconnection_sourcedatafile(ResolverActionAttributes.None)
        Me._actions.Add(a_oledbconnection_sourcedatafile)
        Dim action_pivotcache_sourcedatafile As New action_pivotcache_sourcedatafile(ResolverActionAttributes.None)
        Me._actions.Add(action_pivotcache_sourcedatafile)
        Dim action_querytable_sourcedatafile As New action_querytable_sourcedatafile(ResolverActionAttributes.None)
        Me._actions.Add(action_querytable_sourcedatafile)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SourceDataFile"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' A comma-joined list of the four subject Ids, in registration order.
            Return ExcelODBCConnectionType.Id + "," + _
                   ExcelOLEDBConnectionType.Id + "," + _
                   ExcelPivotCacheType.Id + "," + _
                   ExcelQueryTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.sourcedatafile"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sourcedatafile"
        End Get
    End Property

    ''' <summary>
    ''' ODBC connection variant; its constructor passes the same subject Id that CanHandle checks.
    ''' </summary>
    Public Class action_odbcconnection_sourcedatafile

        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The branch follows isSettingValue: assignment writes the StrVal after
            ' ScriptUtils.UndoubleQuotes, and a plain access reads.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj

                obj.SourceDataFile = value
                ' Returning the previous result after the write lets a further access in the chain
                ' keep working on the same connection.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim value As Object = obj.SourceDataFile
                ' CStr converts the late-bound value before wrapping; an unconvertible value
                ' throws InvalidCastException.
                accessor.result = StringType.Result(CStr(value))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' OLE DB connection variant, with logic identical to the ODBC action apart from the type Id.
    ''' </summary>
    Public Class action_oledbconnection_sourcedatafile
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj

                obj.SourceDataFile = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim value As Object = obj.SourceDataFile
                accessor.result = StringType.Result(CStr(value))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Pivot cache variant: CanHandle accepts ExcelPivotCacheType.Id subjects as the others do, but
    ''' Execute has no isSettingValue branch.
    ''' </summary>
    Public Class action_pivotcache_sourcedatafile
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Every call, including one made while isSettingValue is True, reads SourceDataFile and
        ''' returns it as a string; nothing is written to the pivot cache.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.SourceDataFile
            accessor.result = StringType.Result(CStr(value))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Query table variant, supporting both assignment and reading.
    ''' </summary>
    Public Class action_querytable_sourcedatafile
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj

                ' Late binding means a missing or unwritable member on the wrapped object surfaces
                ' only at run time, as an exception from this assignment.
                obj.SourceDataFile = value
                ' The query table result is handed back unchanged after the write, matching the
                ' connection actions.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim value As Object = obj.SourceDataFile
                accessor.result = StringType.Result(CStr(value))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
