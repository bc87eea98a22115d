' Exposes the SourceConnectionFile string of ODBC connections, OLE DB connections, pivot caches
' and query tables to scripts, for both reading and assignment. InitializeMetadata registers one
' nested action per kind. Each action's CanHandle compares the previous result's TypeId with its
' own type Id, so the subject's kind decides which Execute runs. All four Execute methods share
' one shape: on assignment they unquote the supplied string, write it by late binding and hand
' back the subject result. Otherwise they read the property and wrap it with StringType.Result.
Imports System
Imports System.ComponentModel.Composition
Imports System.Runtime.InteropServices

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SourceConnectionFileResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Four actions are added, one per subject type; SubjectTypeIds lists the same four Ids, so
    ''' adding a kind means changing both places.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_odbcconnection_sourceconnectionfile As New action_odbcconnection_sourceconnectionfile(ResolverActionAttributes.None)
        Me._actions.Add(a_odbcconnection_sourceconnectionfile)
        Dim a_oledbconnection_sourceconnectionfile As New action_oledbconnection_sourceconnectionfile(ResolverActionAttributes.None)
        Me._actions.Add(a_oledbconnection_sourceconnectionfile)
        Dim action_pivotcache_sourceconnectionfile As New action_pivotcache_sourceconnectionfile(ResolverActionAttributes.None)
        Me._actions.Add(action_pivotcache_sourceconnectionfile)
        Dim action_querytable_sourceconnectionfile As New action_querytable_sourceconnectionfile(ResolverActionAttributes.None)
        Me._actions.Add(action_querytable_sourceconnectionfile)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SourceConnectionFile"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject Ids are joined with commas into one string, in the same order the
            ' actions are registered; four Ids give three separators.
            Return ExcelODBCConnectionType.Id + "," + _
                   ExcelOLEDBConnectionType.Id + "," + _
                   ExcelPivotCacheType.Id + "," + _
                   ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Every action yields a string on read, so a single result type Id covers all four
            ' subjects.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.sourceconnectionfile"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sourceconnectionfile"
        End Get
    End Property

    ''' <summary>
    ''' Handles ODBC connection subjects; apart from the text and type Id given to the base
    ''' constructor and the type checked in CanHandle, it matches its sibling actions.
    ''' </summary>
    Public Class action_odbcconnection_sourceconnectionfile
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
            ' isSettingValue selects the branch: an assignment in the script takes the first path,
            ' and a plain access takes the second.
            If accessor.isSettingValue Then
                ' The supplied value's StrVal passes through ScriptUtils.UndoubleQuotes before it
                ' is written.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj

                obj.SourceConnectionFile = value
                ' After a write, the previous result rather than the new value becomes the
                ' accessor's result, so a chained access continues on the same connection object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim value As Object = obj.SourceConnectionFile
                ' The late-bound read is converted with CStr; a value with no string conversion
                ' raises InvalidCastException here.
                accessor.result = StringType.Result(CStr(value))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Uses the same read/write logic as the ODBC action and is selected when the previous result
    ''' is an OLE DB connection.
    ''' </summary>
    Public Class action_oledbconnection_sourceconnectionfile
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
                obj.SourceConnectionFile = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim value As Object = obj.SourceConnectionFile
                accessor.result = StringType.Result(CStr(value))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Pivot cache variant; unlike the pivot cache action for SourceDataFile, this one also
    ''' supports assignment.
    ''' </summary>
    Public Class action_pivotcache_sourceconnectionfile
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
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Assignment writes the unquoted StrVal and returns the pivot cache result; a plain
            ' access returns the property as a string.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.SourceConnectionFile = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim value As Object = obj.SourceConnectionFile
                accessor.result = StringType.Result(CStr(value))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Query table variant with the same behaviour: write, then return the subject, or read and
    ''' wrap the value.
    ''' </summary>
    Public Class action_querytable_sourceconnectionfile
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

                ' Because the call is late-bound, a missing or unwritable member on the wrapped
                ' object shows up only at run time, as an exception from this assignment.
                obj.SourceConnectionFile = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim value As Object = obj.SourceConnectionFile
                ' The read path converts with CStr before wrapping, as in the other three actions.
                accessor.result = StringType.Result(CStr(value))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
