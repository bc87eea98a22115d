' Resolves DataField from either a pivot cell or a pivot filter value, and both produce a pivot
' field value. InitializeMetadata registers one action per subject type, and SubjectTypeIds joins
' the same two ids with a comma, so the list and the registered actions must agree. Each action's
' CanHandle matches on the previous result's type id. Execute reads DataField by late binding,
' wraps it as a pivot field and marks the accessor resolved.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DataFieldResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Pivot-cell action first, pivot-filter action second; both are built with attributes value 0
    ''' and no parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotcell_datafield As New action_pivotcell_datafield(0)
        _actions.Add(action_pivotcell_datafield)
        Dim action_pivotfilter_datafield As New action_pivotfilter_datafield(0)
        _actions.Add(action_pivotfilter_datafield)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataField"
        End Get
    End Property
    ''' <summary>
    ''' Two subject ids give one string of the form cellId,filterId, one entry per registered
    ''' action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotCellType.Id + "," + ExcelPivotFilterType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.datafield"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "datafield"
        End Get
    End Property

    ''' <summary>
    ''' The subject is a pivot cell. The base constructor gets the name, the attributes, the subject
    ''' id and the result id.
    ''' </summary>
    Public Class action_pivotcell_datafield
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelPivotFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked.
            If accessor.prev.result.TypeId = ExcelPivotCellType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound, so a wrapped object lacking DataField fails at run time, not at compile
            ' time.
            Dim resultObj As Object = obj.DataField
            accessor.result = ExcelPivotFieldType.Result(resultObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Identical flow keyed on the pivot filter type id; the two actions differ only in the id they
    ''' match and pass to the base.
    ''' </summary>
    Public Class action_pivotfilter_datafield
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, ExcelPivotFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Same late-bound read and wrapping as the pivot cell action.
            Dim resultObj As Object = obj.DataField
            accessor.result = ExcelPivotFieldType.Result(resultObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
