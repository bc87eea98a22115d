' Gives scripts a RefreshName string for pivot caches and pivot tables. InitializeMetadata
' registers one action per subject kind. The action whose CanHandle matches the previous element's
' result type id reads RefreshName from that element's object by late binding. It converts the
' value with CStr and stores it on the accessor as a string result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RefreshNameResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers two actions, one per subject id listed in SubjectTypeIds, both with the Lcase
    ''' attribute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotcache_refreshname As New action_pivotcache_refreshname(ResolverActionAttributes.Lcase)
        _actions.Add(action_pivotcache_refreshname)
        Dim action_pivottable_refreshname As New action_pivottable_refreshname(ResolverActionAttributes.Lcase)
        _actions.Add(action_pivottable_refreshname)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RefreshName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joins the pivot cache id and then the pivot table id with a comma, matching the
            ' registration order above.
            Return ExcelPivotCacheType.Id & "," & ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.refreshname"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "refreshname"
        End Get
    End Property

    ''' <summary>
    ''' Chosen when the previous element resolved to a pivot cache.
    ''' </summary>
    Public Class action_pivotcache_refreshname
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id decides the match; resolver, scope and context
            ' are unused.
            If (accessor.prev.result.TypeId = ExcelPivotCacheType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResultObjExpr As Object = accessor.prev.result.Obj
            ' The member is found by name at run time because the object is typed Object, so a
            ' missing member fails only when this executes.
            Dim result As Object = prevResultObjExpr.RefreshName

            ' CStr turns the late-bound value into a String before StringType.Result wraps it. The
            ' accessor is then marked resolved and its result returned.
            accessor.result = StringType.Result(CStr(result))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Works the same as the pivot cache action and is selected for a pivot table result.
    ''' </summary>
    Public Class action_pivottable_refreshname
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResultObjExpr As Object = accessor.prev.result.Obj
            Dim result As Object = prevResultObjExpr.RefreshName

            accessor.result = StringType.Result(CStr(result))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
