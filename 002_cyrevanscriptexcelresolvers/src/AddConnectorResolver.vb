' Registers a script element named AddConnector. Applied to an Excel Shapes value, it calls
' AddConnector on the underlying object and wraps the returned shape as an Excel Shape result. The
' class is exported through MEF as an IElementResolver. InitializeMetadata builds one nested
' action, declares its five parameters in order and adds the action to _actions. At run time
' CanHandle checks the previous step's result type, and Execute reads param1 to param5 in the same
' order the parameters were declared, so the two lists must stay aligned.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class AddConnectorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' The action is built with no attributes, and the parameters below are added to it in
        ' positional order, matching param1 through param5 in Execute.
        Dim action_shapes_addconnector As New action_shapes_addconnector(Nothing)

        Dim parm1 As New ElementResolverParameter("Type", OfficeMsoConnectorTypeType.Id, False)
        action_shapes_addconnector.Add(parm1)

        Dim parm2 As New ElementResolverParameter("BeginX", DoubleType.Id, False)
        action_shapes_addconnector.Add(parm2)

        Dim parm3 As New ElementResolverParameter("BeginY", DoubleType.Id, False)
        action_shapes_addconnector.Add(parm3)

        Dim parm4 As New ElementResolverParameter("EndX", DoubleType.Id, False)
        action_shapes_addconnector.Add(parm4)

        Dim parm5 As New ElementResolverParameter("EndY", DoubleType.Id, False)
        action_shapes_addconnector.Add(parm5)

        _actions.Add(action_shapes_addconnector)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddConnector"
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

    ''' <summary>
    ''' This is Shared so the id can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addconnector"
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addconnector"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_shapes_addconnector
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only a previous result typed as Excel Shapes qualifies; any other type makes this
            ' action decline the step.
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim sp As Object = accessor.prev.result.Obj

            Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim BeginX As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

            Dim BeginY As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

            Dim EndX As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

            Dim EndY As Object = ScriptUtils.ParseAccessorParam(accessor.param5)

            ' sp is typed Object, so this call is late bound and resolved at run time against
            ' whatever object the previous step held; an exception from it propagates out of
            ' Execute.
            Dim shape As Object = sp.AddConnector(Type, BeginX, BeginY, EndX, EndY)

            ' Wrapping the shape as an Excel Shape result lets the next element in the chain match
            ' on that type, and resolved marks this step as done.
            accessor.result = ExcelShapeType.Result(shape)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
