' Adds a "BottomRightCell" step for chart-object, OLE-object and shape results, with a separate
' action for each kind. Each action reads the member by late binding and wraps it as a range
' result. CanHandle selects the action by the previous result's type id, and Execute stores the
' result and resolved flag in the accessor before returning the result. No action here accepts an
' assignment, because no Execute checks isSettingValue.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute makes this resolver discoverable under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class BottomRightCellResolver
    Inherits AbstractExcelCollectionResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Three actions, one per subject, registered in the same order as the ids in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_chartobject_bottomrightcell(ResolverActionAttributes.None)
        _actions.Add(action)
        Dim action2 As New action_oleobject_bottomrightcell(ResolverActionAttributes.None)
        _actions.Add(action2)
        Dim action3 As New action_shape_bottomrightcell(ResolverActionAttributes.None)
        _actions.Add(action3)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BottomRightCell"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartObjectType.Id & "," &
                ExcelOLEObjectType.Id & "," &
                ExcelShapeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The result is a range, so a chain can continue with a step that accepts ExcelRangeType.Id.
    ''' For example, shape then BottomRightCell then Borders reaches action_range_borders, whose
    ''' CanHandle tests that id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.bottomrightcell"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "bottomrightcell"
        End Get
    End Property

    ''' <summary>
    ''' Read-only action for chart-object subjects.
    ''' </summary>
    Public Class action_chartobject_bottomrightcell
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            ' Late-bound read: the member is found by name on the wrapped object at run time.
            Dim result As Object = prev.BottomRightCell
            ' Wrapping as ExcelRangeType sets the type id that the next step's CanHandle will see.
            accessor.result = ExcelRangeType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only action for OLE-object subjects, following the same steps as the chart-object
    ''' action.
    ''' </summary>
    Public Class action_oleobject_bottomrightcell
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim result As Object = prev.BottomRightCell
            accessor.result = ExcelRangeType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only action for shape subjects, following the same steps as the chart-object action.
    ''' </summary>
    Public Class action_shape_bottomrightcell
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim result As Object = prev.BottomRightCell
            ' Execute behaves the same for all three subjects; only CanHandle and the
            ' constructor's subject id differ.
            accessor.result = ExcelRangeType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
