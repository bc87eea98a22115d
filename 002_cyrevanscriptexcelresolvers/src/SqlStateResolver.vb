' Reads the SqlState text of an Excel ODBC error or OLE DB error object and hands it to the next
' script step as a string. The exported resolver adds two actions when its metadata is
' initialized, one for each error type, and reports both type ids as its subjects. Each action's
' CanHandle accepts only its own error type id. Its Execute calls SqlState on the object from
' accessor.prev.result and stores a StringType result. Neither action checks
' accessor.isSettingValue, so SqlState is only ever read.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class SqlStateResolver
    Inherits AbstractExcelResolver

#Region "工厂方法"
    Protected Overrides Sub InitializeMetadata()
        ' First action: handles results carrying the ODBC error type id.
        Dim action_odbcerror_sqlstate As New action_odbcerror_sqlstate(0)
        _actions.Add(action_odbcerror_sqlstate)
        ' Second action: handles results carrying the OLE DB error type id. Because each action
        ' tests a different id, adding a third error type means adding a third action here and a
        ' third id to SubjectTypeIds.
        Dim action_oledberror_sqlstate As New action_oledberror_sqlstate(0)
        _actions.Add(action_oledberror_sqlstate)
    End Sub
#End Region
#Region "EXCEL META DATA"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SqlState"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two subject ids are joined by a single comma with no spaces, in the same order
            ' as the actions are added above.
            Return ExcelODBCErrorType.Id + "," + ExcelOLEDBErrorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Both actions produce StringType, so a single result id covers the whole resolver.
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sqlstate"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sqlstate"
        End Get
    End Property
#End Region

#Region "ACTIONS"
    Public Class action_odbcerror_sqlstate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed as "odbcerror", with the ODBC error type as its subject and StringType as its
            ' result.
            MyBase.New("odbcerror", attributes, ExcelODBCErrorType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only the ODBC error type id. An OLE DB error result is refused here and left
            ' to the other action.
            If accessor.prev.result.TypeId = ExcelODBCErrorType.Id Then
                Return True
#If DEBUG Then
            Else
                Debug.WriteLine(String.Format("{0}.can_handle={1}", Name, False))
#End If
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim odbcerror = accessor.prev.result.Obj
            ' SqlState is read on the object from the previous step. There is no assignment path.
            Dim res = odbcerror.SqlState()

            ' Wrapping as StringType gives the result StringType.Id, which matches ResultTypeIds.
            accessor.result = StringType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
#Region "ACTIONS"
    Public Class action_oledberror_sqlstate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyed as "oledberror". The structure mirrors the ODBC action, and only the subject
            ' type id differs.
            MyBase.New("oledberror", attributes, ExcelOLEDBErrorType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only the OLE DB error type id. A DEBUG build logs a refusal under this
            ' action's Name.
            If accessor.prev.result.TypeId = ExcelOLEDBErrorType.Id Then
                Return True
#If DEBUG Then
            Else
                Debug.WriteLine(String.Format("{0}.can_handle={1}", Name, False))
#End If
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim oledberror = accessor.prev.result.Obj
            ' The same SqlState read as the ODBC action, applied to the OLE DB error object.
            Dim res = oledberror.SqlState()

            ' The string is wrapped exactly as in the ODBC action, so later steps cannot tell from
            ' the result's type id which error type it came from.
            accessor.result = StringType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
