' Gives scripts the WorkbookConnection behind a pivot cache, a query table or an XML map.
' InitializeMetadata registers three read-only actions, one for each id in SubjectTypeIds, and all
' three produce the same workbook connection result type. Each action's CanHandle accepts only a
' previous chain result whose type id equals its own subject id. Its Execute reads
' WorkbookConnection from that object and wraps it, and no action assigns a value.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class WorkbookConnectionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Actions are added in the same order as their ids appear in SubjectTypeIds: pivot cache,
        ' query table, XML map.
        Dim action1 As New action_pivotcache_workbookconnection([ResolverActionAttributes].Readonly)
        Me._actions.Add(action1)
        Dim action2 As New action_querytable_workbookconnection([ResolverActionAttributes].Readonly)
        Me._actions.Add(action2)
        Dim action3 As New action_xmlmap_workbookconnection([ResolverActionAttributes].Readonly)
        Me._actions.Add(action3)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "WorkbookConnection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Example: a previous result typed as a query table matches the second id here, and
            ' action_querytable_workbookconnection accepts it; a pivot cache or an XML map is
            ' accepted by the first or the third action.
            Return ExcelPivotCacheType.Id & "," & ExcelQueryTableType.Id & "," & ExcelXmlMapType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' One result id for all three subjects, since every Execute wraps with
            ' ExcelWorkbookConnectionType.Result.
            Return ExcelWorkbookConnectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.workbookconnection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "workbookconnection"
        End Get
    End Property

    Public Class action_pivotcache_workbookconnection
        Inherits ElementResolverAction
        Public Sub New(attributes As [ResolverActionAttributes])
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ExcelWorkbookConnectionType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns False for query tables and XML maps; the two actions below match those.
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject_obj = accessor.prev.result.Obj
            Dim result_obj = subject_obj.WorkbookConnection

            ' The connection is wrapped so the next step sees the workbook connection type id,
            ' whichever kind of object produced it.
            accessor.result = ExcelWorkbookConnectionType.Result(result_obj)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_querytable_workbookconnection
        Inherits ElementResolverAction
        Public Sub New(attributes As [ResolverActionAttributes])
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelWorkbookConnectionType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject_obj = accessor.prev.result.Obj
            ' Same member read as the pivot cache action; only the accepted subject type differs.
            Dim result_obj = subject_obj.WorkbookConnection

            accessor.result = ExcelWorkbookConnectionType.Result(result_obj)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_xmlmap_workbookconnection
        Inherits ElementResolverAction
        Public Sub New(attributes As [ResolverActionAttributes])
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, ExcelWorkbookConnectionType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only an XML map subject, the last of the three ids listed in SubjectTypeIds.
            If accessor.prev.result.TypeId = ExcelXmlMapType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject_obj = accessor.prev.result.Obj
            Dim result_obj = subject_obj.WorkbookConnection

            ' Setting resolved and returning the same wrapped value follows the pattern of the
            ' other two actions.
            accessor.result = ExcelWorkbookConnectionType.Result(result_obj)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
