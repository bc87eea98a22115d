' Exposes the HasChart property of Excel shapes and shape ranges to the script engine as a value
' that can only be read. The class is exported through MEF as an IElementResolver, and
' InitializeMetadata registers two nested actions, one for each subject type. The engine checks
' each action's CanHandle against the previous step's result type. The matching action's Execute
' reads HasChart from the wrapped object and stores it on the accessor as an Office tri-state
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class HasChartResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasChart"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joins both subject type ids with a comma, matching the two actions that
            ' InitializeMetadata registers.
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This stable identifier is returned by TypeId and is shared, so other code can refer
            ' to this resolver without an instance.
            Return "excel.haschart"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "haschart"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Both actions go into the inherited _actions list. Each accepts exactly one subject type
        ' id, so no previous result can match both of them.
        Dim action_shape_haschart As New action_shape_haschart(0)
        _actions.Add(action_shape_haschart)

        Dim action_shaperange_haschart As New action_shaperange_haschart(0)
        _actions.Add(action_shaperange_haschart)
    End Sub

    Public Class action_shape_haschart
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' Compares type ids as exact strings. A shape-range result returns False here and is
            ' left to the shape-range action.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, _
                                          accessor As ElementAccessor) As Object
            ' Execute has no branch on isSettingValue. It always reads the property, marks the
            ' accessor resolved and returns the wrapped value.
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.HasChart
            accessor.result = OfficeMsoTriStateType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_shaperange_haschart
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' Same check as the shape action, but against the shape-range type id.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, _
                                          accessor As ElementAccessor) As Object
            ' Reads HasChart from the shape range in the same way and wraps it in the same
            ' tri-state result type as the shape action.
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.HasChart
            accessor.result = OfficeMsoTriStateType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
