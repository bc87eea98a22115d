' Turns an Excel workbook connection into its ODBC connection for scripts, through one action
' named "workbookconnection". InitializeMetadata registers the action. CanHandle accepts a step
' only when the previous result is an ExcelWorkbookConnectionType. Execute reads the connection
' and wraps it as ExcelODBCConnectionType, so later elements can chain onto it. There is no branch
' for isSettingValue, so every call takes the same read path.
Imports cyrevan.script.common

''' <summary>
''' Exported under IElementResolver so composition discovers this resolver alongside the other Excel
''' resolvers.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ODBCConnectionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

' ---------------------------------------------------------
' Action: workbookconnection
' ---------------------------------------------------------
Dim odbcconnection_workbookconnection As action_workbookconnection_odbcconnection = new action_workbookconnection_odbcconnection(0)

' This is the only action registered here, so this resolver can only ever handle a
' workbook-connection subject.
_actions.Add(odbcconnection_workbookconnection)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ODBCConnection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookConnectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelODBCConnectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.odbcconnection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "odbcconnection"
        End Get
    End Property

    Public Class action_workbookconnection_odbcconnection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids match SubjectTypeIds and ResultTypeIds of the outer
            ' class.
            MyBase.New("workbookconnection", attributes, ExcelWorkbookConnectionType.Id, ExcelODBCConnectionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any previous result whose TypeId differs from ExcelWorkbookConnectionType.Id is
            ' rejected.
            If (accessor.prev.result.TypeId = ExcelWorkbookConnectionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The subject is the object held by the previous step's result; the check in CanHandle
            ' ensures that step was a workbook connection.
            Dim subject = accessor.prev.result.Obj
            Dim ret = subject.ODBCConnection
            ' Wrapping with ExcelODBCConnectionType gives the next element a TypeId that its own
            ' CanHandle can test.
            accessor.result = ExcelODBCConnectionType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
