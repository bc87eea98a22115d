' Exposes a Create operation that takes a pivot caches collection from the previous script step
' and produces a new pivot cache. InitializeMetadata registers a single nested action with three
' named parameters. CanHandle accepts only a pivot caches subject. Execute passes one to three
' parsed arguments to the collection's Create call and stores the wrapped pivot cache on the
' accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CreateResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim item As New action_pivotcaches_create(Nothing)
        Dim param As ElementResolverParameter
        ' SourceType is typed with its own Excel enumeration id, while SourceData and Version
        ' accept any object.
        param = New ElementResolverParameter("SourceType", ExcelXlPivotTableSourceTypeType.Id, False)
        item.Add(param)

        param = New ElementResolverParameter("SourceData", ObjectType.Id, False)
        item.Add(param)

        param = New ElementResolverParameter("Version", ObjectType.Id, False)
        item.Add(param)

        ' Adding the action to the inherited _actions list is what makes it reachable through this
        ' resolver.
        _actions.Add(item)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Create"
        End Get
    End Property


    ''' <summary>
    ''' Pivot caches go in and a pivot cache comes out. That output type is exactly the subject
    ''' CreatePivotTableResolver accepts, so the two operations can be chained.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotCachesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelPivotCacheType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.create"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "create"
        End Get
    End Property

    Public Class action_pivotcaches_create
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotcaches", attributes, ExcelPivotCachesType.Id, ExcelPivotCacheType.Id)
        End Sub

        ''' <summary>
        ''' Matches only when the preceding accessor's result carries the pivot caches type id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Prev.result.TypeId = ExcelPivotCachesType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Branches by argument count. A single argument is read as the source data and forwarded
        ''' alone. With two or three arguments, param1 is the source type, param2 the source data
        ''' and param3 the version. Other counts leave resolved unchanged and return the accessor's
        ''' existing result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim pivotcaches = accessor.Prev.result.Obj
                Dim sourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim pivotCache = pivotcaches.Create(sourceData)
                ' ExcelPivotCacheType.Result tags the value with the pivot cache type id that
                ' CreatePivotTableResolver's CanHandle checks for.
                accessor.result = ExcelPivotCacheType.Result(pivotCache)
                accessor.resolved = True
            Else If accessor.Has2Params Then
                Dim pivotcaches = accessor.Prev.result.Obj
                Dim sourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim sourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim pivotCache = pivotcaches.Create(sourceType, sourceData)
                accessor.result = ExcelPivotCacheType.Result(pivotCache)
                accessor.resolved = True
            Else If accessor.Has3Params Then
                Dim pivotcaches = accessor.Prev.result.Obj
                Dim sourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim sourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim version As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim pivotCache = pivotcaches.Create(sourceType, sourceData, version)
                accessor.result = ExcelPivotCacheType.Result(pivotCache)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
