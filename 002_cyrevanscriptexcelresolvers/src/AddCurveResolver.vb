' Provides the AddCurve script element for Excel Shapes values. Its single action takes one
' point-array argument, calls AddCurve late bound on the previous step's object, and returns the
' new shape wrapped as an Excel Shape result. InitializeMetadata declares the one parameter that
' Execute later reads as param1, and CanHandle gates the action on the previous result's type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class AddCurveResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_shapes_addcurve As New action_shapes_addcurve(Nothing)

        ' The points are declared as a plain object, so no typing is applied here; whatever
        ' ParseAccessorParam returns is passed straight to AddCurve.
        Dim parm1 As New ElementResolverParameter("SafeArrayOfPoints", ObjectType.Id, False)
        action_shapes_addcurve.Add(parm1)

        _actions.Add(action_shapes_addcurve)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddCurve"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addcurve"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addcurve"
        End Get
    End Property

    Public Class action_shapes_addcurve
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' The action applies only when the previous step produced an Excel Shapes value.
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim sp As Object = accessor.prev.result.Obj
            Dim SafeArrayOfPoints As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The call is late bound through Object, so a member the target lacks, or an argument
            ' it rejects, surfaces as a run-time exception rather than as a result.
            Dim shape As Object = sp.AddCurve(SafeArrayOfPoints)

            accessor.result = ExcelShapeType.Result(shape)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
