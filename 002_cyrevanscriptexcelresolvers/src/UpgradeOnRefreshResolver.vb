Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Handle the Excel Object UpgradeOnRefresh
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class UpgradeOnRefreshResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action only: this flag is read or set on pivot caches.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pivotcache_upgradeonrefresh(0)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Get the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UpgradeOnRefresh"
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of subject type ids that are accepted by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotCacheType.Id
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of result type ids that are returned by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.upgradeonrefresh"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "upgradeonrefresh"
        End Get
    End Property

    Public Class action_pivotcache_upgradeonrefresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Matching is by exact type id, so only a pivot cache result reaches Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Can handle this action (accessor) if the type of the previous element's result is compatible with this action
            Return If(accessor.prev.result.TypeId = ExcelPivotCacheType.Id, True, False)
        End Function

        ''' <summary>
        ''' The same element both reads and assigns the flag, and isSettingValue chooses which.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script value is taken in its boolean form and has surrounding double
                ' quotes removed before assignment.
                Dim assignval = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim obj = accessor.prev.result.Obj

                obj.UpgradeOnRefresh = assignval

                ' After an assignment the pivot cache stays the result, so later steps act on
                ' the cache.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj

                Dim ret = obj.UpgradeOnRefresh

                ' A read wraps the flag as a boolean result for the next step.
                accessor.result = BooleanType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
