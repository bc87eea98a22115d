' Provides a script element that calls ResetTimer on either a pivot cache or a query table and
' evaluates to the empty result. InitializeMetadata registers two nested actions, one per subject
' type, and SubjectTypeIds lists both ids joined by a comma. Each action's CanHandle compares the
' previous element's result type id with its own subject id, and that comparison is what routes
' the call. Both Execute bodies are identical; they differ only in the subject type they accept.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
   Public Class ResetTimerResolver
       Inherits AbstractExcelResolver

       Public Sub New()
       End Sub

       Protected Overrides Sub InitializeMetadata()
           'mapping actions
           Dim pivotCacheAction = New action_pivotcache_resettimer(New ResolverActionAttributes())
           ' There is one action per subject type. Supporting another subject needs a new action
           ' added here and its id appended to SubjectTypeIds.
           _actions.Add(pivotCacheAction)

           Dim queryTableAction = New action_querytable_resettimer(New ResolverActionAttributes())
           _actions.Add(queryTableAction)
       End Sub

       Public Overrides ReadOnly Property Name() As String
           Get
               Return "ResetTimer"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' Comma-separated list made of the pivot cache id, a comma, then the query table
               ' id. It must stay in step with the two actions registered above.
               Return ExcelPivotCacheType.Id & "," & ExcelQueryTableType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.EmptyType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               Return "excel.resettimer"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "resettimer"
           End Get
       End Property

       Public Class action_pivotcache_resettimer
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' The first argument names the subject kind. The last two give the accepted subject
               ' type id and the produced result type id, here pivot cache and empty.
               MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, cyrevan.script.common.EmptyType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' Accepts the element only when the preceding result carries the pivot cache type
               ' id.
               Return accessor.prev.result.TypeId = ExcelPivotCacheType.Id
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim subject = accessor.prev.result.Obj
               subject.ResetTimer()
               ' Whatever ResetTimer returns is ignored; the element evaluates to the empty result
               ' and is marked resolved.
               accessor.result = EmptyType.Result()
               accessor.resolved = True
               Return accessor.result
           End Function
       End Class

       Public Class action_querytable_resettimer
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("querytable", attributes, ExcelQueryTableType.Id, cyrevan.script.common.EmptyType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' Same test as the pivot cache action, made against the query table id instead.
               Return accessor.prev.result.TypeId = ExcelQueryTableType.Id
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim subject = accessor.prev.result.Obj
               subject.ResetTimer()
               ' The query table path ends exactly like the pivot cache path, with an empty result
               ' and resolved set.
               accessor.result = EmptyType.Result()
               accessor.resolved = True
               Return accessor.result
           End Function
       End Class
   End Class
