' Exposes the boolean OLAP property of two Excel subjects, OLE DB connections and pivot caches, as
' a script element. InitializeMetadata adds one action per subject type to the inherited _actions
' list. When a script is evaluated, each action's CanHandle compares the type id of the previous
' element's result with its own subject. Its Execute then reads OLAP from that result's object
' through late binding and stores a boolean result on the accessor. Neither action looks at a
' value being set, so the element only reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a composition container discover this class as an IElementResolver without
''' any direct reference to it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class OLAPResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OLAP"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Dim id As String = ""
            ' Subject ids form one comma-separated string: the connection id, then "," and the
            ' pivot cache id, with no trailing comma. Each id listed here has a matching action
            ' whose CanHandle accepts it.
            id += ExcelOLEDBConnectionType.Id
            id += "," + ExcelPivotCacheType.Id
            Return id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.olap"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "olap"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        'oledbconnection-(olap)
        Dim action_oledbconnection_olap As New action_oledbconnection_olap(ResolverActionAttributes.None)

        _actions.Add(action_oledbconnection_olap)

        'pivotcache-(olap)
        Dim action_pivotcache_olap As New action_pivotcache_olap(ResolverActionAttributes.None)

        _actions.Add(action_pivotcache_olap)

    End Sub

#Region "RESOLVER ACTIONS"

    'oledbconnection-(olap)
    Public Class action_oledbconnection_olap
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Matches only when the element before this one resolved to a connection; the pivot cache
        ''' action below covers the other subject id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj

            ' prevObj is typed Object, so OLAP is looked up at run time; a subject object lacking
            ' that member fails here rather than at compile time.
            Dim ret As Object = prevObj.OLAP

            ' Setting resolved marks the element as handled, and the same result is both stored on
            ' the accessor and returned.
            accessor.result = BooleanType.Result(ret)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    'pivotcache-(olap)
    Public Class action_pivotcache_olap
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj

            ' Same late-bound read as the connection action; only the subject type matched in
            ' CanHandle differs.
            Dim ret As Object = prevObj.OLAP

            accessor.result = BooleanType.Result(ret)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

#End Region

End Class
