' Reads the SoftEdge formatting object from three Excel subject kinds (chart format, shape and
' shape range) and returns it wrapped in the office soft-edge format type so later steps can
' resolve members on it. InitializeMetadata adds three nested actions, one per subject. The engine
' matches an action with CanHandle against the TypeId of the previous step's result, then calls
' Execute, which reads o.SoftEdge, wraps it and marks the step resolved. Only reading is covered,
' since no action checks isSettingValue. The class is exported through MEF as an IElementResolver.
Option Explicit Off

Imports System.ComponentModel.Composition


Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SoftEdgeResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()
        ' Three actions are added, in the same order as the ids in SubjectTypeIds.
        Dim action0 = New action_chartformat_softedge(ResolverActionAttributes.None)
        Me._actions.Add(action0)
        Dim action1 = New action_shape_softedge(ResolverActionAttributes.None)
        Me._actions.Add(action1)
        Dim action2 = New action_shaperange_softedge(ResolverActionAttributes.None)
        Me._actions.Add(action2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SoftEdge"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Three comma-separated ids with no spaces: chart format, shape, then shape range.
            Return ExcelChartFormatType.Id & "," & ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type comes from cyrevan.script.office rather than from the excel types.
            Return cyrevan.script.office.OfficeSoftEdgeFormatType.Id
        End Get
    End Property

'Start Property Resolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.softedge"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "softedge"
        End Get
    End Property
'End Property Resolver

    'Start Sub Resolver
    Public Class action_chartformat_softedge
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartformat", attributes, ExcelChartFormatType.Id, cyrevan.script.office.OfficeSoftEdgeFormatType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only a chart-format predecessor, by exact type id.
            If accessor.prev.result.TypeId = ExcelChartFormatType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' The returned value is the formatting object itself, wrapped so that further members
            ' can be resolved on it.
            Dim value = o.SoftEdge
            accessor.result = cyrevan.script.office.OfficeSoftEdgeFormatType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

    'Start Sub Resolver
    Public Class action_shape_softedge
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, cyrevan.script.office.OfficeSoftEdgeFormatType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Shape and shape range have separate type ids, so each needs its own action even
            ' though the Execute bodies are identical.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim value = o.SoftEdge
            ' The wrapping here is the same as in the chart format action.
            accessor.result = cyrevan.script.office.OfficeSoftEdgeFormatType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

    'Start Sub Resolver
    Public Class action_shaperange_softedge
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, cyrevan.script.office.OfficeSoftEdgeFormatType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a shape-range predecessor.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim value = o.SoftEdge
            ' The read and wrap are the same as in the other two actions.
            accessor.result = cyrevan.script.office.OfficeSoftEdgeFormatType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

End Class
