' Exposes a ServerSSOApplicationID property to the script engine for Excel ODBC and OLE DB
' connection objects, read or written as a string. The class is exported through MEF as an
' IElementResolver, so a composition container can discover it. InitializeMetadata registers one
' action per connection type in _actions. At run time each action's CanHandle compares its type id
' with the type id of the previous element's result, and the matching action's Execute reads or
' sets the property on the wrapped object by late binding. The member is therefore looked up on
' the live object only when the script runs.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
<Export(GetType(IElementResolver))> _
Public Class ServerSSOApplicationIDResolver
Inherits AbstractExcelResolver
Sub New()
MyBase.New()
End Sub

    ''' <summary>
    ''' Both actions are built with Nothing for their attributes. SubjectTypeIds lists the same two
    ''' connection type ids as these actions, so adding or removing an action here means changing
    ''' that list too.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_odbcconnection_serverssoapplicationid As action_odbcconnection_serverssoapplicationid = New action_odbcconnection_serverssoapplicationid(Nothing)
        _actions.Add(action_odbcconnection_serverssoapplicationid)
        Dim action_oledbconnection_serverssoapplicationid As action_oledbconnection_serverssoapplicationid = New action_oledbconnection_serverssoapplicationid(Nothing)
        _actions.Add(action_oledbconnection_serverssoapplicationid)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ServerSSOApplicationID"
        End Get
    End Property

    ''' <summary>
    ''' A comma-joined list of subject type ids: the ODBC id, a comma, then the OLE DB id.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelODBCConnectionType.Id & "," & ExcelOLEDBConnectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared and Shadows, so it hides any Id on the base class and can be read without an
    ''' instance; TypeId returns it for instances.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.serverssoapplicationid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ServerSSOApplicationIDResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "serverssoapplicationid"
        End Get
    End Property

    Class action_odbcconnection_serverssoapplicationid
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only when the preceding element resolved to an ODBC connection; an OLE DB
            ' subject is taken by the sibling action. Reading accessor.prev.result means a
            ' preceding element must exist.
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' On assignment the script value goes through ScriptUtils.UndoubleQuotes before it is
            ' set. The result stays the connection rather than the string, so the chain keeps the
            ' same subject.
            If accessor.isSettingValue Then
                Dim s As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = (accessor.prev.result.Obj)
                obj.ServerSSOApplicationID = s
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = (accessor.prev.result.Obj)
                ' A late-bound read, so a missing member surfaces only at run time; the value is
                ' wrapped by StringType.Result.
                Dim res As Object = (obj.ServerSSOApplicationID)
                accessor.result = StringType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Class action_oledbconnection_serverssoapplicationid
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same read and write logic as the ODBC action; only the type id tested here and
            ' passed to the base constructor differs.
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim s As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = (accessor.prev.result.Obj)
                obj.ServerSSOApplicationID = s
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = (accessor.prev.result.Obj)
                Dim res As Object = (obj.ServerSSOApplicationID)
                accessor.result = StringType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
