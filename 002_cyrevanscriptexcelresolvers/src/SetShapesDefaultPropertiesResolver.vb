' Adds a parameterless SetShapesDefaultProperties call to scripts for two subject kinds,
' ExcelShapeType.Id and ExcelShapeRangeType.Id. InitializeMetadata registers one nested action per
' kind. Each action's CanHandle accepts only its own type id, so for a given previous result at
' most one of the two can match. Both Execute methods make the same late-bound call on the wrapped
' object and resolve the step with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SetShapesDefaultPropertiesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The shape action is added before the shape-range action; neither takes any parameters.
        Dim action_shape_setshapesdefaultproperties = New action_shape_setshapesdefaultproperties(Nothing)
        _actions.Add(action_shape_setshapesdefaultproperties)
        Dim action_shaperange_setshapesdefaultproperties = New action_shaperange_setshapesdefaultproperties(Nothing)
        _actions.Add(action_shaperange_setshapesdefaultproperties)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SetShapesDefaultProperties"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Each subject type id is joined by a comma in the order the actions are registered,
            ' giving the shape id, then ",", then the shape range id.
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
            Return "excel.setshapesdefaultproperties"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setshapesdefaultproperties"
        End Get
    End Property

    Public Class action_shape_setshapesdefaultproperties
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This action accepts only a previous result typed as a single shape; shape ranges
            ' fall to the sibling action.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' result is typed Object, so SetShapesDefaultProperties is resolved by name at run time on
        ''' the shape.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result
            Dim result As Object = accessor.prev.result.Obj


            ' do it
            result.SetShapesDefaultProperties()


            ' return empty
            accessor.result = EmptyType.Result()
            ' The shape is not passed on; the step produces only the empty result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same as the shape action except for the subject key "shaperange" and the type id it matches.
    ''' </summary>
    Public Class action_shaperange_setshapesdefaultproperties
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed as a shape range, the counterpart of the
            ' single-shape check above.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The body matches the shape action's Execute, with the late-bound call made on the shape
        ''' range object instead.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result
            Dim result As Object = accessor.prev.result.Obj


            ' do it
            result.SetShapesDefaultProperties()


            ' return empty
            accessor.result = EmptyType.Result()
            ' As with the shape action, the accessor is resolved with the empty result rather than
            ' the shape range.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
