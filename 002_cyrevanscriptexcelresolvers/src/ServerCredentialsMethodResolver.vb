' Lets scripts read and assign ServerCredentialsMethod on two kinds of Excel data connection: ODBC
' and OLE DB. The class is exported through MEF and registers two nested actions, one per
' connection type. Each action's CanHandle tests the previous element against a different type id,
' so a given subject matches at most one of them. The two Execute bodies are identical. On
' assignment, each writes the value and keeps the connection as the result. On a read, each wraps
' the current value as an Excel credentials-method result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ServerCredentialsMethodResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The ODBC action is added first and the OLE DB action second. Because the two CanHandle
        ' checks use different type ids, this order does not decide which action handles a given
        ' subject.
        Dim action1 As New action_odbcconnection_servercredentialsmethod(ResolverActionAttributes.None)
        _actions.Add(action1)

        Dim action2 As New action_oledbconnection_servercredentialsmethod(ResolverActionAttributes.None)
        _actions.Add(action2)
    End Sub

    Public Class action_odbcconnection_servercredentialsmethod : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, ExcelXlCredentialsMethodType.Id)
        End Sub

        Public Overrides Function [CanHandle](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Returns True only for a subject resolved to an ODBC connection.
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then ' set value case
                ' The assigned value is taken from accessor.value.AnyVal rather than a typed
                ' accessor, and it is passed through ScriptUtils.UndoubleQuotes before being
                ' written.
                Dim param = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim subObj = accessor.prev.result.Obj
                subObj.ServerCredentialsMethod = param

                ' A set returns the connection result unchanged, so a following step in the chain
                ' still works on the ODBC connection.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else ' get value case
                Dim subObj = accessor.prev.result.Obj
                Dim propVal = subObj.ServerCredentialsMethod
                ' A read wraps the property value in the credentials-method result type declared
                ' for both actions.
                Dim result = ExcelXlCredentialsMethodType.Result(propVal)

                accessor.result = result
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_oledbconnection_servercredentialsmethod : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, ExcelXlCredentialsMethodType.Id)
        End Sub

        Public Overrides Function [CanHandle](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Returns True only for a subject resolved to an OLE DB connection; ODBC subjects are
            ' left to the other action.
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then ' set value case
                ' The OLE DB setter follows the same path as the ODBC one: it reads AnyVal,
                ' applies UndoubleQuotes, then assigns the property.
                Dim param = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim subObj = accessor.prev.result.Obj
                subObj.ServerCredentialsMethod = param

                ' After a set, the chain result stays the OLE DB connection.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else ' get value case
                Dim subObj = accessor.prev.result.Obj
                Dim propVal = subObj.ServerCredentialsMethod
                Dim result = ExcelXlCredentialsMethodType.Result(propVal)

                accessor.result = result
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ServerCredentialsMethod"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject ids are joined with a comma, listing both connection types that the two
            ' registered actions accept.
            Return ExcelODBCConnectionType.Id + "," + ExcelOLEDBConnectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlCredentialsMethodType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared Id.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.servercredentialsmethod"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "servercredentialsmethod"
        End Get
    End Property
End Class
