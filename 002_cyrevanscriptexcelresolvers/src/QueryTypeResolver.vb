' Resolves the QueryType value for two different Excel subjects, a pivot cache and a query table,
' into one result type. InitializeMetadata registers one action per subject, and SubjectTypeIds
' advertises both ids as a comma-separated list. Each action's CanHandle accepts only its own
' subject type id from the previous step, so which action applies depends on the previous result's
' type id. The matching Execute reads QueryType from that result's object, wraps it as an
' ExcelXlQueryTypeType result and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class QueryTypeResolver
    Inherits AbstractExcelResolver

#Region "Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotcache_querytype As New action_pivotcache_querytype(ResolverActionAttributes.None)
        Dim action_querytable_querytype As New action_querytable_querytype(ResolverActionAttributes.None)

        ' Both actions live in the same _actions list, and each one guards itself by subject type
        ' in its own CanHandle.
        _actions.Add(action_pivotcache_querytype)
        _actions.Add(action_querytable_querytype)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "QueryType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The two ids are joined with a comma and no spaces, pivot cache first. This list has
            ' to stay in step with the two actions registered in InitializeMetadata.
            Return ExcelPivotCacheType.Id + "," + ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Both subjects share this single result type, so a following step sees the same type
            ' id whichever action ran.
            Return ExcelXlQueryTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
    Get
        Return "excel.querytype"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "querytype"
        End Get
    End Property

#End Region

#Region "PivotCache QueryType action"
    Public Class action_pivotcache_querytype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ExcelXlQueryTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only pivot cache results. A query table result returns False here and is
            ' left for action_querytable_querytype.
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' The member is read by the same name as in the query table action. Only the subject
            ' object differs.
            Dim h = obj.QueryType

            accessor.result = ExcelXlQueryTypeType.Result(h)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

#Region "QueryTable QueryType action"
    Public Class action_querytable_querytype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelXlQueryTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is the mirror check for query table results; a pivot cache result returns False
            ' here.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim h = obj.QueryType

            ' The wrapping is identical to the pivot cache path, so the two actions differ only in
            ' the subject type they accept.
            accessor.result = ExcelXlQueryTypeType.Result(h)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

End Class
