' Exposes a CreatePivotTable operation to the script engine. It takes the pivot cache produced by
' the previous step, builds a pivot table from it and passes the table on as a pivot table result.
' InitializeMetadata registers one nested action. That action's CanHandle checks the previous
' result's type, and its Execute forwards one to four parsed script arguments to the cache's
' CreatePivotTable call.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exporting under IElementResolver lets a MEF composition container discover this resolver by
''' contract rather than by direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class CreatePivotTableResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The parameters are added in the same order that Execute reads param1 through param4, so
        ' each name lines up with its argument by position.
        Dim item As New action_pivotcache_createpivottable(Nothing)
        Dim param As ElementResolverParameter
        param = New ElementResolverParameter("TableDestination", ObjectType.Id, False)
        item.Add(param)

        param = New ElementResolverParameter("TableName", ObjectType.Id, False)
        item.Add(param)

        param = New ElementResolverParameter("ReadData", ObjectType.Id, False)
        item.Add(param)

        param = New ElementResolverParameter("DefaultVersion", ObjectType.Id, False)
        item.Add(param)

        ' The action becomes part of this resolver only once it is added to the inherited _actions
        ' list.
        _actions.Add(item)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CreatePivotTable"
        End Get
    End Property


    ''' <summary>
    ''' The subject and result ids match the type ids given to the action's base constructor: a
    ''' pivot cache goes in and a pivot table comes out.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotCacheType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.createpivottable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "createpivottable"
        End Get
    End Property

    Public Class action_pivotcache_createpivottable
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ExcelPivotTableType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the preceding accessor's result is a pivot cache, so Execute never
        ''' calls CreatePivotTable on another kind of object.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' The first matching argument-count check picks the call shape. For example, three
        ''' arguments become tableDestination, tableName and readData, and CreatePivotTable is
        ''' called with those three. Any other count matches no branch, leaves resolved unchanged
        ''' and returns whatever accessor.result already held.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                ' The target is the object carried by the previous accessor's result, which
                ' CanHandle has already checked against the pivot cache type id.
                Dim pivotcache = accessor.Prev.result.Obj
                Dim tableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim pivotTable = pivotcache.CreatePivotTable(tableDestination)
                ' Wrapping the table with ExcelPivotTableType.Result tags it with a type id that a
                ' following step's CanHandle can test.
                accessor.result = ExcelPivotTableType.Result(pivotTable)
                accessor.resolved = True
            Else If accessor.Has2Params Then
                Dim pivotcache = accessor.Prev.result.Obj
                Dim tableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim tableName As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim pivotTable = pivotcache.CreatePivotTable(tableDestination, tableName)
                accessor.result = ExcelPivotTableType.Result(pivotTable)
                accessor.resolved = True
            Else If accessor.Has3Params Then
                Dim pivotcache = accessor.Prev.result.Obj
                Dim tableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim tableName As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim readData As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim pivotTable = pivotcache.CreatePivotTable(tableDestination, tableName, readData)
                accessor.result = ExcelPivotTableType.Result(pivotTable)
                accessor.resolved = True
            Else If accessor.Has4Params Then
                Dim pivotcache = accessor.Prev.result.Obj
                Dim tableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim tableName As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim readData As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim defaultVersion As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim pivotTable = pivotcache.CreatePivotTable(tableDestination, tableName, readData, defaultVersion)
                accessor.result = ExcelPivotTableType.Result(pivotTable)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
