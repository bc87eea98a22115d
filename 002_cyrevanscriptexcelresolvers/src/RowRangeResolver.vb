' Returns the RowRange of an Excel pivot table as a range script value. One action with no
' parameters is registered. Execute reads the property from the object held by the previous result
' and tags it with the range type id. Later steps in the chain can therefore match range resolvers
' such as RowDifferences or RowHeight.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RowRangeResolver
    Inherits AbstractExcelCollectionResolver
#Region " metadata "

    Public Class action_pivottable_rowrange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is a pivot table and the result is a range, so this action moves a chain
            ' from one object type to another.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim env = accessor.prev.result.Obj
            Dim result = env.RowRange

            ' The range type id on the result is what lets range-subject actions accept the next
            ' step.
            accessor.result = ExcelRangeType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim x As action_pivottable_rowrange = Nothing

        x = New action_pivottable_rowrange(Nothing)
        ' The action is registered without parameters.
        _actions.Add(x)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RowRange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rowrange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rowrange"
        End Get
    End Property
#End Region

End Class
