' Exposes the PickUp method of Excel shapes and shape ranges to the script engine. Two actions are
' registered, one per subject type. Each is chosen when the previous accessor's result carries its
' type id, and its Execute calls PickUp on the underlying object through late binding for its side
' effect. Because nothing from the call is kept, both actions store EmptyType.Result on the
' accessor and declare EmptyType as their result type, which is why ResultTypeIds holds only that
' id.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class PickUpResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

#Region "actions"

        ' Shape.PickUp
        Dim action_shape_pickup As New action_shape_pickup(0)
        _actions.Add(action_shape_pickup)

        ' ShapeRange.PickUp
        Dim action_shaperange_pickup As New action_shaperange_pickup(0)
        _actions.Add(action_shaperange_pickup)

#End Region ' actions

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PickUp"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both subjects share one resolver, listed in the same order as the actions are added
            ' in InitializeMetadata.
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' One result id covers both actions, because neither produces a value.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.pickup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pickup"
        End Get
    End Property

#Region "actions"

    Public Class action_shape_pickup
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a single-shape subject; shape ranges are left to the second action.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' PickUp is called as a statement with no arguments, so nothing it returns is kept. A
            ' failure in the late-bound call propagates out before the accessor is touched.
            Dim shape As Object = accessor.prev.result.Obj
            ' params, actions
            shape.PickUp()
            ' no mapping
            accessor.result = EmptyType.Result
            ' The accessor now holds EmptyType.Result, so the chain continues with an empty value
            ' rather than with the shape.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_shaperange_pickup
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Same flow as the shape action, but the late-bound PickUp is made on a ShapeRange
            ' object.
            Dim shaperange As Object = accessor.prev.result.Obj
            ' params, actions
            shaperange.PickUp()
            ' no mapping
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region ' actions

End Class
