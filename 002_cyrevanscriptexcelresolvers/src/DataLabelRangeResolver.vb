' Resolves DataLabelRange on a pivot table value into an Excel range value. Its one action matches
' a previous result of pivot table type, reads the member by late binding and stores the wrapped
' range on the accessor.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DataLabelRangeResolver
    Inherits AbstractExcelCollectionResolver
    ''' <summary>
    ''' One action, built with attributes value 0 and no parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pivottable_datalabelrange As New action_pivottable_datalabelrange(0)
        _actions.Add(action_pivottable_datalabelrange)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataLabelRange"
        End Get
    End Property
    ''' <summary>
    ''' A single id with no comma, matching the one registered action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shadows the base Id; TypeId returns the same string for instances.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.datalabelrange"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "datalabelrange"
        End Get
    End Property

    Public Class action_pivottable_datalabelrange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match rests only on the previous result's type id.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound read, so a missing member surfaces at run time.
            Dim resultObj As Object = obj.DataLabelRange
            accessor.result = ExcelRangeType.Result(resultObj)
            ' Marks the step complete once the wrapped range is stored on the accessor.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
