' Exposes IsConnected for two subject kinds, OLE DB connections and pivot caches, through one
' MEF-exported resolver. InitializeMetadata registers one action per subject type. Each action's
' CanHandle compares the previous result's type id with its own, so the two actions never both
' match. Both actions read IsConnected from the previous result's object, wrap it with
' BooleanType.Result and mark the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IsConnectedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The connection action is registered first and the pivot-cache action second. Because
        ' their type checks are disjoint, the order does not decide which action handles a
        ' subject.
        Dim action = New action_oledbconnection_isconnected(ResolverActionAttributes.NONE)
        _actions.Add(action)
        Dim action1 = New action_pivotcache_isconnected(ResolverActionAttributes.NONE)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsConnected"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Lists both subject type ids separated by a comma, matching the two actions added in
            ' InitializeMetadata. A new subject type needs both an id here and its own action
            ' there.
            Return ExcelOLEDBConnectionType.Id + "," + ExcelPivotCacheType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared id, also returned through TypeId, so the key can be read with or without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.isconnected"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "isconnected"
        End Get
    End Property

    Public Class action_oledbconnection_isconnected
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' No assignment branch and no parameters exist; this action only reads IsConnected.
            Dim value = o.IsConnected
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_pivotcache_isconnected
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' Identical read path to the connection action; only the subject type accepted by
            ' CanHandle differs.
            Dim value = o.IsConnected
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
