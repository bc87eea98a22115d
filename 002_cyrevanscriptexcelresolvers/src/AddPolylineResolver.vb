' Registers a resolver that draws a polyline in a shapes collection from a script and returns the
' created shape. InitializeMetadata declares a single action with one point-array parameter.
' CanHandle accepts only a previous result typed as a shapes collection. Execute parses the
' argument, calls AddPolyline on the collection object and wraps the return value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AddPolylineResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_shapes_addpolyline As New action_shapes_addpolyline(0)

        ' SafeArrayOfPoints is declared with the generic object type, so this declaration enforces
        ' no particular point-array form. The parsed value goes straight to AddPolyline.
        Dim paramSafeArrayOfPoints As New ElementResolverParameter("SafeArrayOfPoints", ObjectType.Id, False)
        action_shapes_addpolyline.Add(paramSafeArrayOfPoints)

        Me._actions.Add(action_shapes_addpolyline)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddPolyline"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelShapesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addpolyline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addpolyline"
        End Get
    End Property

    Class action_shapes_addpolyline
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' obj is the collection held by the previous step's result. Only param1 is read here,
            ' so this method ignores any further arguments.
            Dim obj = accessor.prev.result.Obj
            Dim paramSafeArrayOfPoints = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim result = obj.AddPolyline(paramSafeArrayOfPoints)
            ' Wrapping the value as a shape result makes this step's output a shape rather than
            ' the collection it was called on.
            accessor.result = ExcelShapeType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
