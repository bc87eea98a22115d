' Lets a script read or set Rotation on three Excel subjects: a chart, a shape and a shape range.
' InitializeMetadata registers one action per subject. Each action's CanHandle compares the
' previous step's result type id with its own subject id. The chart action takes its input as a
' string and returns a generic object, while the two shape actions read and return doubles. All
' three reach the COM object through late binding and mark the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.ui.components
Imports cyrevan.ui.utils

''' <summary>
''' Exported through MEF under IElementResolver, and the empty constructor lets the container
''' instantiate it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class RotationResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Each action is created with Nothing attributes and stored in the inherited _actions
        ' list. The three subject ids listed below pair with these three actions one to one.
        Dim action1 As action_chart_rotation = New action_chart_rotation(Nothing)
        _actions.Add(action1)

        Dim action2 As action_shape_rotation = New action_shape_rotation(Nothing)
        _actions.Add(action2)

        Dim action3 As action_shaperange_rotation = New action_shaperange_rotation(Nothing)
        _actions.Add(action3)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Rotation"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The value is a comma-joined list with one id per action, in the same chart, shape,
            ' shape-range order as the registrations above.
            Return ExcelChartType.Id + "," + ExcelShapeType.Id + "," + ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' There are two result ids because the chart action wraps its value as ObjectType
            ' while both shape actions wrap doubles as DoubleType.
            Return ObjectType.Id + "," + DoubleType.Id
        End Get
    End Property

#Region "IElementResolver Interface"
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rotation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rotation"
        End Get
    End Property
#End Region

#Region "Actions"
    Class action_chart_rotation
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed as a chart. For example, given a shape subject
            ' this returns False, and only action_shape_rotation's check compares equal.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The chart action reads AnyVal, while the shape actions read DoubleVal. Here
                ' the value becomes a String before it is assigned.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim obj As Object = accessor.prev.result.Obj
                obj.Rotation = value

                ' A set leaves the chart's previous result as this step's result, so the subject
                ' rather than the new angle is returned.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim result As Object = obj.Rotation

                ' The chart's Rotation value is wrapped as ObjectType without conversion, unlike
                ' the double results of the shape actions.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Class action_shape_rotation
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The double is passed as such, and late binding converts it for the property.
                Dim value As Double = accessor.value.DoubleVal

                Dim obj As Object = accessor.prev.result.Obj
                ' Rotation is looked up at run time on the late-bound object, so a subject without
                ' that member fails only when this line executes.
                obj.Rotation = value

                ' The shape stays the result after a set, so the write returns the subject.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim result As Object = obj.Rotation

                ' DoubleType.Result wraps the late-bound getter's value, giving the double result
                ' this action declared to its base.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Class action_shaperange_rotation
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only the shape-range type id. Apart from that subject, this action follows
            ' the shape action step for step.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal

                Dim obj As Object = accessor.prev.result.Obj
                ' The double from DoubleVal is assigned to the whole range through late binding.
                obj.Rotation = value

                ' As with the other actions, a set returns the shape range itself.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim result As Object = obj.Rotation

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

#End Region
End Class
