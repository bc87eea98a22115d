' Reads or assigns the Recordset of an Excel pivot cache or query table. InitializeMetadata
' registers two actions, one per subject type, and SubjectTypeIds advertises both ids. Each
' action's CanHandle tests only its own subject id. Execute then either assigns the script value
' and keeps the subject as the result, or reads the property into an ObjectType result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' 记录集
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RecordsetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotcache_recordset As action_pivotcache_recordset = New action_pivotcache_recordset(0)
        Me._actions.Add(action_pivotcache_recordset)
        Dim action_querytable_recordset As action_querytable_recordset = New action_querytable_recordset(0)
        Me._actions.Add(action_querytable_recordset)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Recordset"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both subject ids in one comma-separated string: the pivot cache id, a comma, then
            ' the query table id, with no spaces between them.
            Return ExcelPivotCacheType.Id & "," & ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.recordset"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "recordset"
        End Get
    End Property

    Public Class action_pivotcache_recordset
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the pivot cache id passes here; a query table result is matched by
            ' action_querytable_recordset instead.
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A write is signalled by isSettingValue; when it is False, the same element is
            ' treated as a read.
            If accessor.isSettingValue Then
                ' The script value is read through AnyVal and assigned as an object, so a
                ' recordset is bound as it is.
                Dim val As Object = accessor.value.AnyVal
                Dim o = accessor.prev.result.Obj
                o.Recordset = val
                ' After a write the pivot cache itself becomes the result, so the assigned
                ' recordset is not echoed back to the script.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim v = o.Recordset
                ' A read replaces the pivot cache in the chain with the recordset wrapped by
                ' ObjectType.Result.
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Public Class action_querytable_recordset
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Mirrors the pivot cache action but tests the query table id, returning False for any
            ' other type.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Same flow as the pivot cache setter: AnyVal is assigned with no conversion.
                Dim val As Object = accessor.value.AnyVal
                Dim o = accessor.prev.result.Obj
                o.Recordset = val
                ' The query table, not the recordset, is handed on after a write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim v = o.Recordset
                ' A read returns the recordset wrapped as a generic object result.
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
