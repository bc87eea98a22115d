' Reads the TopLeftCell property of chart objects, OLE objects and shapes and passes it on as an
' Excel range value. InitializeMetadata registers three actions, one per subject kind. Each
' action's CanHandle accepts only its own type id, so the previous result's type decides which
' action runs. Every Execute follows the same path: take the subject from the previous result,
' read TopLeftCell, wrap it with ExcelRangeType and mark the accessor resolved. The resolver
' derives from AbstractExcelCollectionResolver rather than AbstractExcelResolver, and no action
' has an assignment branch.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' TopLeftCell Resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class TopLeftCellResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Actions are registered in the order chart object, OLE object, shape. Each CanHandle tests a
    ''' different type id constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' common actions ----------------------------------
        ' ChartObject as subject
        Dim achartobject_topleftcell As New action_chartobject_topleftcell(ResolverActionAttributes.None)
        _actions.Add(achartobject_topleftcell)
        ' OLEObject as subject
        Dim aoleobject_topleftcell As New action_oleobject_topleftcell(ResolverActionAttributes.None)
        _actions.Add(aoleobject_topleftcell)
        ' Shape as subject
        Dim ashape_topleftcell As New action_shape_topleftcell(ResolverActionAttributes.None)
        _actions.Add(ashape_topleftcell)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TopLeftCell"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Three ids joined by commas give a string of the form "chartId,oleId,shapeId", one
            ' entry per registered action.
            Return ExcelChartObjectType.Id & "," & ExcelOLEObjectType.Id & "," & ExcelShapeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' All three actions produce the same range type, so a single id is declared.
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.topleftcell"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "topleftcell"
        End Get
    End Property

    Public Class action_chartobject_topleftcell
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no isSettingValue check, so this action reads the property and returns the
            ' range in every case.
            Dim subject = accessor.prev.result.Obj

            Dim result = subject.TopLeftCell
            ' Wrapping with ExcelRangeType tags the result with the range id, and the next step's
            ' CanHandle compares against that id through prev.result.TypeId.
            accessor.result = ExcelRangeType.Result(result)
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class

    Public Class action_oleobject_topleftcell
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj

            ' Performs the same read as for chart objects, taken here from an OLE object.
            Dim result = subject.TopLeftCell
            accessor.result = ExcelRangeType.Result(result)
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class

    Public Class action_shape_topleftcell
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj

            ' Performs the same read again for a shape. The three Execute bodies are identical
            ' apart from the subject type their CanHandle admits.
            Dim result = subject.TopLeftCell
            accessor.result = ExcelRangeType.Result(result)
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class
End Class
