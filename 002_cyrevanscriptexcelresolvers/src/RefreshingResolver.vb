' Reports whether an ODBC connection, an OLEDB connection or a query table is currently
' refreshing, as a boolean that scripts can read. Three actions are registered, one per subject
' kind. CanHandle picks the action whose subject id equals the previous element's result type id.
' Execute then reads the Refreshing member of that element's object by late binding and stores the
' wrapped boolean on the accessor. No Execute here consults isSettingValue, so every call reads.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RefreshingResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers three actions in the order of the ids in SubjectTypeIds, all created with the
    ''' Lcase attribute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_odbcconnection_refreshing As New action_odbcconnection_refreshing(ResolverActionAttributes.Lcase)
        _actions.Add(action_odbcconnection_refreshing)
        Dim action_oledbconnection_refreshing As New action_oledbconnection_refreshing(ResolverActionAttributes.Lcase)
        _actions.Add(action_oledbconnection_refreshing)
        Dim action_querytable_refreshing As New action_querytable_refreshing(ResolverActionAttributes.Lcase)
        _actions.Add(action_querytable_refreshing)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Refreshing"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This comma-joined subject list does not include pivot caches or pivot tables.
            Return ExcelODBCConnectionType.Id & "," & ExcelOLEDBConnectionType.Id & "," & ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Each action returns a boolean, so one result id is enough.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This shared id string is also what TypeId returns, so the two always agree.
            Return "excel.refreshing"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "refreshing"
        End Get
    End Property

    ''' <summary>
    ''' Selected when the previous element resolved to an ODBC connection.
    ''' </summary>
    Public Class action_odbcconnection_refreshing
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked; the other arguments are not used.
            If (accessor.prev.result.TypeId = ExcelODBCConnectionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResultObjExpr As Object = accessor.prev.result.Obj
            ' A late-bound read on Object: the member is found by name at run time, and a missing
            ' one raises a MissingMemberException.
            Dim result As Object = prevResultObjExpr.Refreshing

            ' The boolean result is stored and resolved is set before that same result object is
            ' returned.
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Uses the same read path and is chosen for an OLEDB connection subject.
    ''' </summary>
    Public Class action_oledbconnection_refreshing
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
            Dim prevResultObjExpr As Object = accessor.prev.result.Obj
            Dim result As Object = prevResultObjExpr.Refreshing

            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Uses the same read path and is chosen for a query table subject.
    ''' </summary>
    Public Class action_querytable_refreshing
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelQueryTableType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResultObjExpr As Object = accessor.prev.result.Obj
            ' As in the other two actions, the value is read fresh from the object on every
            ' Execute, with nothing kept between calls.
            Dim result As Object = prevResultObjExpr.Refreshing

            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
