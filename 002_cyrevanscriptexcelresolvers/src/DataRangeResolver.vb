' Reads the DataRange member from either a pivot field or a pivot item and wraps it as a range
' result. Unlike the other resolvers here, it derives from AbstractExcelCollectionResolver.
' InitializeMetadata registers two actions, one per subject type, and each action's CanHandle
' tests the previous result's TypeId against its own subject id. Both Execute bodies do the same
' late-bound read and differ only in which subject they accept.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DataRangeResolver
    Inherits AbstractExcelCollectionResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Each subject type gets its own action rather than one action testing both ids, which
        ' keeps each CanHandle a single comparison.
        Dim action_pivotfield_datarange As New action_pivotfield_datarange(ResolverActionAttributes.None)
        _actions.Add(action_pivotfield_datarange)
        Dim action_pivotitem_datarange As New action_pivotitem_datarange(ResolverActionAttributes.None)
        _actions.Add(action_pivotitem_datarange)

    End Sub

    Public Class action_pivotfield_datarange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' obj is typed Object, so DataRange is read by late binding, and a missing member surfaces
        ''' only at run time.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.DataRange
            accessor.result = ExcelRangeType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Class action_pivotitem_datarange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' This is the same read as the pivot field action, reached when the previous result is a
        ''' pivot item.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.DataRange
            accessor.result = ExcelRangeType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataRange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both subject ids are joined with a comma: the pivot field id, a comma, then the
            ' pivot item id. This matches the two actions registered in InitializeMetadata.
            Return ExcelPivotFieldType.Id & "," & ExcelPivotItemType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.datarange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return DataRangeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "datarange"
        End Get
    End Property

End Class
