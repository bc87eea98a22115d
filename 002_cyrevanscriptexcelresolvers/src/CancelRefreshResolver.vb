' Exposes CancelRefresh as a script call on three kinds of Excel data sources: ODBC connections,
' OLE DB connections and query tables. InitializeMetadata registers one nested action per source.
' Each action accepts only a previous result carrying its own type id, calls CancelRefresh on the
' wrapped object and returns an empty-typed result. SubjectTypeIds lists the three ids
' comma-joined, while ResultTypeIds names only the empty type because no action returns a value.
' Apart from its constructor label and subject id, each action is identical to the others.
Imports cyrevan.script.common
Imports cyrevan.script.common.attributes
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public class CancelRefreshResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' The three actions are registered in the same order as their subject ids appear in
        ' SubjectTypeIds.
        Dim a_odbcconnection_cancelrefresh As New action_odbcconnection_cancelrefresh(Nothing)
        _actions.Add(a_odbcconnection_cancelrefresh)
        Dim a_oledbconnection_cancelrefresh As New action_oledbconnection_cancelrefresh(Nothing)
        _actions.Add(a_oledbconnection_cancelrefresh)
        Dim a_querytable_cancelrefresh As New action_querytable_cancelrefresh(Nothing)
        _actions.Add(a_querytable_cancelrefresh)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "CancelRefresh"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Three ids joined by commas: the ODBC connection id, then the OLE DB connection id,
            ' then the query table id.
            Return ExcelODBCConnectionType.Id + "," + ExcelOLEDBConnectionType.Id + "," + ExcelQueryTableType.Id 
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' All three actions share this one empty result id.
            Return EmptyType.Id 
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.cancelrefresh"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "cancelrefresh"
        End Get
    End Property
    Public Class action_odbcconnection_cancelrefresh
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            ' The lower-case label, then the subject id, then EmptyType as the declared result.
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id , EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Routing depends only on the previous result's type id string, so each source type
            ' reaches exactly its own action among these three.
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The call is made for its effect, and any return value is discarded.
            obj.CancelRefresh()
            ' Setting an empty result and resolved together tells the caller that the step
            ' finished without producing a value.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_oledbconnection_cancelrefresh
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            ' This action has the same shape as the ODBC action, with its own label and subject
            ' id.
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id , EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The call and the empty result match the ODBC action.
            obj.CancelRefresh()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_querytable_cancelrefresh
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            ' The query-table action completes the three subjects listed in SubjectTypeIds.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id , EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The effect-only call and empty result work as in the two connection actions.
            obj.CancelRefresh()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End class
