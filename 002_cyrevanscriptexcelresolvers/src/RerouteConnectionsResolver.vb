' Calls RerouteConnections on either a single shape or a shape range and returns nothing usable.
' The class is exported through MEF. The resolver lists both subject types and registers two
' actions in InitializeMetadata, one per type. Each action's CanHandle tests a different type id,
' so the action matching the previous result is the one whose Execute performs the late-bound
' call. Both actions mark the accessor resolved and return an empty result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class RerouteConnectionsResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "RerouteConnections"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Several subject types are joined into one comma-separated string; with two ids this
            ' yields the shape id, a comma, then the shape range id, with no spaces.
            Return ExcelShapeType.Id + "," + ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.rerouteconnections"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "rerouteconnections"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Registering one action per subject type keeps each CanHandle to a single type-id check
        ' instead of one action testing both.
        Dim action_shape_rerouteconnections = New action_shape_rerouteconnections(0)
        _actions.Add(action_shape_rerouteconnections)
        Dim action_shaperange_rerouteconnections = New action_shaperange_rerouteconnections(0)
        _actions.Add(action_shaperange_rerouteconnections)
    End Sub
    Public Class action_shape_rerouteconnections
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This is the same late-bound call as in the shape range action; only the accepted
            ' type id differs.
            Dim shape As Object = accessor.prev.result.Obj
            shape.RerouteConnections()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_shaperange_rerouteconnections
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The whole range is passed as one object, so RerouteConnections is called once on the
            ' range rather than once per shape in this code.
            Dim shapes As Object = accessor.prev.result.Obj
            shapes.RerouteConnections()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
