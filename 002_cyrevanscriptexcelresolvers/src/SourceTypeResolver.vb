' Exposes a read-only SourceType member on three kinds of Excel subject: list objects, pivot
' caches and publish objects. InitializeMetadata registers one nested action per subject. During
' resolution, each action's CanHandle compares the previous step's result TypeId with its own
' subject id. The matching Execute reads SourceType from the wrapped object and wraps it in the
' result type paired with that subject. The class is exported through MEF as an IElementResolver
' so a composition container can discover it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.annotations

<Export(GetType(IElementResolver))>
Public Class SourceTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each action added here pairs one subject type id with one result type id through its base
    ''' constructor. SubjectTypeIds and ResultTypeIds list the same three pairs in the same order.
    ''' No parameters are registered because SourceType is read without arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim listobject = New action_listobject_sourcetype(ResolverActionAttributes.None)
        _actions.Add(listobject)

        Dim pivotcache = New action_pivotcache_sourcetype(ResolverActionAttributes.None)
        _actions.Add(pivotcache)

        Dim publishobject = New action_publishobject_sourcetype(ResolverActionAttributes.None)
        _actions.Add(publishobject)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SourceType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This is a comma-separated list with no spaces, and each id is the subject id of one
            ' action below. For example, a pivot cache subject matches only the second entry and
            ' the pivotcache action.
            Return ExcelListObjectType.Id + "," _
                 + ExcelPivotCacheType.Id + "," _
                 + ExcelPublishObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result ids follow the subject order above: list object, then pivot table source
            ' type for the pivot cache, then the plain source type for publish objects.
            Return ExcelXlListObjectSourceTypeType.Id + "," _
                     + ExcelXlPivotTableSourceTypeType.Id + "," _
                     + ExcelXlSourceTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' It is Shared so other code can name this resolver's type id without an instance; TypeId
    ''' returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sourcetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sourcetype"
        End Get
    End Property

    ''' <summary>
    ''' This action handles list object subjects and tags its result as
    ''' ExcelXlListObjectSourceTypeType.
    ''' </summary>
    Public Class action_listobject_sourcetype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelXlListObjectSourceTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Selection depends only on the previous step's result TypeId. For a pivot cache or
            ' publish object subject this returns False, and the sibling action with that subject
            ' id is chosen instead.
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' The raw SourceType value is wrapped by the result type, so the next step sees
            ' ExcelXlListObjectSourceTypeType as its TypeId rather than the list object's id.
            Dim res = obj.SourceType
            accessor.result = ExcelXlListObjectSourceTypeType.Result(res)
            ' Sets resolved alongside result, and the same wrapped value is also the return value.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivotcache_sourcetype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ExcelXlPivotTableSourceTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Same rule as the list object action, keyed to ExcelPivotCacheType.
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim res = obj.SourceType
            ' A pivot cache's value is tagged with the pivot table source type id, matching the
            ' pair given in the constructor.
            accessor.result = ExcelXlPivotTableSourceTypeType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_publishobject_sourcetype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("publishobject", attributes, ExcelPublishObjectType.Id, ExcelXlSourceTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Same rule again, keyed to ExcelPublishObjectType.
            If accessor.prev.result.TypeId = ExcelPublishObjectType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim res = obj.SourceType
            ' Publish objects use the general ExcelXlSourceTypeType id, unlike the two more
            ' specific result types above.
            accessor.result = ExcelXlSourceTypeType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
