' Maps the script-level AddChart call onto the shapes collection produced by the previous step.
' The resolver declares five parameters, all typed as generic objects, and the nested action
' checks that the preceding result is a shapes collection before running. Execute then picks a
' branch by how many arguments were supplied, from zero to five. It forwards exactly that many
' converted values, leaving any omitted trailing arguments out of the call entirely. The created
' shape is wrapped as an Excel shape result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports System

''' <summary>
''' The MEF Export attribute lets a composition container discover this resolver through the
''' IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AddChartResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_shapes_addchart = New action_shapes_addchart(ResolverActionAttributes.None)

        ' Every parameter, including the chart type and the four dimensions, uses ObjectType.Id,
        ' so the metadata asserts no numeric type; the values reach AddChart as ScriptUtils
        ' converts them.
        Dim param1 = New ElementResolverParameter("XlChartType", ObjectType.Id, False)
        action_shapes_addchart.Add(param1)

        Dim param2 = New ElementResolverParameter("Left", ObjectType.Id, False)
        action_shapes_addchart.Add(param2)

        Dim param3 = New ElementResolverParameter("Top", ObjectType.Id, False)
        action_shapes_addchart.Add(param3)

        Dim param4 = New ElementResolverParameter("Width", ObjectType.Id, False)
        action_shapes_addchart.Add(param4)

        Dim param5 = New ElementResolverParameter("Height", ObjectType.Id, False)
        action_shapes_addchart.Add(param5)
        ' This method registers a single action, bound to a shapes subject and a shape result.
        _actions.Add(action_shapes_addchart)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddChart"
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
            Return "excel.addchart"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addchart"
        End Get
    End Property

    Public Class action_shapes_addchart
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim result As Boolean

            ' The check compares type ids only; the wrapped object is not inspected until Execute
            ' calls into it.
            result = If(accessor.prev.result.TypeId = ExcelShapesType.Id, True, False)

            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Branches are tested from fewest to most arguments and exactly one runs for a
            ' matching count. For example, a script passing a chart type, left and top lands in
            ' the Has3Params branch and calls AddChart(type, left, top), leaving width and height
            ' out of the call.
            If accessor.Has0Params Then
                Dim obj = accessor.prev.result.Obj
                Dim result1 = obj.AddChart()
                accessor.result = ExcelShapeType.Result(result1)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                Dim xlcharttype1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result1 = obj.AddChart(xlcharttype1)
                accessor.result = ExcelShapeType.Result(result1)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim xlcharttype1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim left1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result1 = obj.AddChart(xlcharttype1, left1)
                accessor.result = ExcelShapeType.Result(result1)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                Dim xlcharttype1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim left1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim top1 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result1 = obj.AddChart(xlcharttype1, left1, top1)
                accessor.result = ExcelShapeType.Result(result1)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj = accessor.prev.result.Obj
                ' The four-argument branch forwards the chart type, left, top and width, leaving
                ' height out of the call.
                Dim xlcharttype As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim left = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim top = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim width = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim result1 = obj.AddChart(xlcharttype, left, top, width)
                accessor.result = ExcelShapeType.Result(result1)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj = accessor.prev.result.Obj
                Dim xlcharttype1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim left1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim top1 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim width1 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim height1 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Only this five-argument branch passes height, so a script must supply all five
                ' values to control the chart's height.
                Dim result1 = obj.AddChart(xlcharttype1, left1, top1, width1, height1)
                accessor.result = ExcelShapeType.Result(result1)
                accessor.resolved = True
            End If

            ' If the argument count matches none of the branches, for instance six arguments,
            ' neither result nor resolved is set here, and whatever accessor.result already held
            ' is returned.
            Return accessor.result
        End Function
    End Class
End Class
