' Lets scripts call BuildFreeform on an Excel shapes collection with three arguments, an editing
' type and a starting X and Y, and get back a freeform builder. InitializeMetadata attaches the
' parameter descriptors to the action before registering it. Execute parses the accessor's three
' raw parameters in the same order, makes the late-bound call, and wraps the returned builder so
' later accessors in the chain can work on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class BuildFreeformResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' The parameters must be added in call order, because Execute maps param1, param2 and param3
    ''' positionally onto the method's arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_shapes_buildfreeform As New action_shapes_buildfreeform(Nothing)
        ' Describes the first argument by name and by its editing-type type id.
        Dim __param1 As New ElementResolverParameter("EditingType", OfficeMsoEditingTypeType.Id(), False)
        _action_shapes_buildfreeform.Add(__param1)

        ' The two coordinates are declared as doubles.
        Dim __param2 As New ElementResolverParameter("X1", DoubleType.Id(), False)
        _action_shapes_buildfreeform.Add(__param2)

        Dim __param3 As New ElementResolverParameter("Y1", DoubleType.Id(), False)
        _action_shapes_buildfreeform.Add(__param3)

        ' The action is registered only after all of its parameters are attached.
        _actions.Add(_action_shapes_buildfreeform)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BuildFreeform"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapesType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is a freeform builder type, so the next element in the chain resolves
            ' against builder members rather than against shapes.
            Return ExcelFreeformBuilderType.Id()
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.buildfreeform"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "buildfreeform"
        End Get
    End Property


    ''' <summary>
    ''' Handles BuildFreeform when the previous element is a shapes collection.
    ''' </summary>
    Public Class action_shapes_buildfreeform
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id(), ExcelFreeformBuilderType.Id())
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId() = ExcelShapesType.Id()) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim v1 As Object = accessor.prev.result.Obj()
            ' Each raw accessor parameter goes through ScriptUtils.ParseAccessorParam before it is
            ' passed to the COM call.
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' Late-bound call with the three parsed values, in declaration order.
            Dim v2 As Object = v1.BuildFreeform(p1, p2, p3)
            accessor.result = ExcelFreeformBuilderType.Result(v2)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
