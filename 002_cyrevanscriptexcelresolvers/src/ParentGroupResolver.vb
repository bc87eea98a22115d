' Resolves ParentGroup for two subject types, a single shape and a shape range, and yields a shape
' result in both cases. InitializeMetadata registers one action per subject type. The action whose
' CanHandle accepts the previous result's type id runs Execute. Execute reads ParentGroup from the
' wrapped object and wraps it with ExcelShapeType.Result. Because the shape action's output is
' itself a shape, ParentGroup can be applied again to that result. The class is exported through
' MEF as an IElementResolver.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class ParentGroupResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the shape action first, then the shape-range action; each one covers one of
        ' the two ids joined in SubjectTypeIds.
        Dim action_shape_parentgroup = New action_shape_parentgroup(ResolverActionAttributes.None)
        _actions.Add(action_shape_parentgroup)
        Dim action_shaperange_parentgroup = New action_shaperange_parentgroup(ResolverActionAttributes.None)
        _actions.Add(action_shaperange_parentgroup)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ParentGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Produces "<shape id>,<shape range id>", listing both accepted subjects in the order
            ' the actions are registered.
            Return ExcelShapeType.Id + "," + ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' There is only one result id, because both actions wrap their value as a shape.
            Return ExcelShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.parentgroup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "parentgroup"
        End Get
    End Property

    '====================== action_shape_parentgroup ==========================

    Class action_shape_parentgroup
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result are both the shape type, so this action can also accept the group
            ' it returns.
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only single-shape results; shape ranges go to the second action.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sub_ = accessor.prev.result.Obj
            Dim ret = sub_.ParentGroup
            ' Wraps the parent group as a shape, which becomes the current result for the next
            ' step.
            accessor.result = ExcelShapeType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    '====================== action_shaperange_parentgroup ==========================

    Class action_shaperange_parentgroup
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Maps a shape range to a shape, so the range's group is exposed with the same result
            ' type as the single-shape case.
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only results typed as a shape range.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sub_ = accessor.prev.result.Obj
            Dim ret = sub_.ParentGroup
            ' Wraps the value as ExcelShapeType rather than as a range type, so later steps treat
            ' it like any other shape.
            accessor.result = ExcelShapeType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
