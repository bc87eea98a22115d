' Lets scripts call AddFormControl on a shapes collection through an element resolver published
' for composition. The single registered action declares five parameters: a form-control type,
' then Left, Top, Width and Height as integers. It accepts an access only when the previous
' element resolved to a shapes collection. Execute parses all five arguments, forwards them by
' position, and wraps the returned object as a shape result, so the next element in the chain sees
' the shape type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' http://msdn.microsoft.com/en-us/library/office/ff193125(v=office.15).aspx
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class AddFormControlResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        '''<method name="shapes.addformcontrol.?.?5">
        Dim action1 As New action_shapes_addformcontrol(0)
        ' Declaration order matters here: Type becomes param1 and Height becomes param5 in
        ' Execute.
        Dim param0_0 = New ElementResolverParameter("Type", ExcelXlFormControlType.Id, False)
        action1.Add(param0_0)
        Dim param0_1 = New ElementResolverParameter("Left", IntegerType.Id, False)
        action1.Add(param0_1)
        Dim param0_2 = New ElementResolverParameter("Top", IntegerType.Id, False)
        action1.Add(param0_2)
        Dim param0_3 = New ElementResolverParameter("Width", IntegerType.Id, False)
        action1.Add(param0_3)
        Dim param0_4 = New ElementResolverParameter("Height", IntegerType.Id, False)
        action1.Add(param0_4)
        _actions.Add(action1)

    End Sub



    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddFormControl"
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
            Return "excel.addformcontrol"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addformcontrol"
        End Get
    End Property

    Class action_shapes_addformcontrol
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Unlike AddFields, there is no branching on argument count. All five params are read
            ' and passed, so the call always uses five arguments whatever the script supplied.
            ' What ParseAccessorParam yields for an absent argument decides what AddFormControl
            ' receives.
            Dim pshapes = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)

            Dim ret = pshapes.AddFormControl(p1, p2, p3, p4, p5)
            ' Wrapping with ExcelShapeType instead of ObjectType gives the result the shape type
            ' id that ResultTypeIds advertises. A following action whose CanHandle tests
            ' prev.result.TypeId can therefore match on it.
            accessor.result = ExcelShapeType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
