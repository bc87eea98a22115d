' Resolves a DataBodyRange member on three kinds of Excel script values: list columns, list
' objects and pivot tables. Each of them yields an Excel range value. InitializeMetadata registers
' one nested action per subject type in _actions, and SubjectTypeIds lists the same three ids, so
' the two must change together when a subject type is added or removed. At run time each action's
' CanHandle checks the type id of the accessor's previous result. Execute then reads DataBodyRange
' by late binding on the wrapped object, wraps it as a range result and marks the accessor
' resolved.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can discover it as a resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DataBodyRangeResolver
    Inherits AbstractExcelCollectionResolver
    ''' <summary>
    ''' Adds the actions in list-column, list-object, pivot-table order. Each is built with
    ''' attributes value 0 and declares no parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_listcolumn_databodyrange As New action_listcolumn_databodyrange(0)
        _actions.Add(action_listcolumn_databodyrange)
        Dim action_listobject_databodyrange As New action_listobject_databodyrange(0)
        _actions.Add(action_listobject_databodyrange)
        Dim action_pivottable_databodyrange As New action_pivottable_databodyrange(0)
        _actions.Add(action_pivottable_databodyrange)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataBodyRange"
        End Get
    End Property
    ''' <summary>
    ''' Comma-separated, with one id per action registered in InitializeMetadata; three subject ids
    ''' give a string of the form columnId,listObjectId,pivotTableId.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListColumnType.Id + "," + ExcelListObjectType.Id + "," + ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shadows rather than overrides the base Id, so it is reached through the class name; TypeId
    ''' hands the same string out through an instance.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.databodyrange"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "databodyrange"
        End Get
    End Property

    ''' <summary>
    ''' Handles a list column subject. The base constructor receives the action name, the
    ''' attributes, the subject type id and the result type id.
    ''' </summary>
    Public Class action_listcolumn_databodyrange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listcolumn", attributes, ExcelListColumnType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous step's result type decides; resolver, scope and context are not
            ' consulted.
            If accessor.prev.result.TypeId = ExcelListColumnType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj is typed Object, so DataBodyRange is bound at run time, and a wrapped object
            ' without that member fails at run time rather than at compile time.
            Dim obj As Object = accessor.prev.result.Obj
            Dim resultObj As Object = obj.DataBodyRange
            ' The wrapped range is stored on the accessor and also returned, and resolved tells
            ' the caller that this step produced a result.
            accessor.result = ExcelRangeType.Result(resultObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same flow as the list column action, keyed on the list object type id.
    ''' </summary>
    Public Class action_listobject_databodyrange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim resultObj As Object = obj.DataBodyRange
            accessor.result = ExcelRangeType.Result(resultObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same flow again, keyed on the pivot table type id; all three actions produce the same range
    ''' result type.
    ''' </summary>
    Public Class action_pivottable_databodyrange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim resultObj As Object = obj.DataBodyRange
            accessor.result = ExcelRangeType.Result(resultObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
