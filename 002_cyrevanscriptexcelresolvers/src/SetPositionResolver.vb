' Adds SetPosition(Index, X1, Y1) to scripts for values whose type id is ExcelShapeNodesType.Id.
' InitializeMetadata registers one action and declares its three parameters in order: an integer
' index, then two doubles. CanHandle accepts the step only when the previous result carries the
' shape-nodes type id. Execute parses param1 to param3, forwards them by late binding to
' SetPosition on the wrapped object, and resolves the step with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SetPositionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_shapenodes_setposition = New action_shapenodes_setposition(Nothing)
        ' Execute reads these parameters as param1, param2 and param3 in this same order, so the
        ' Add calls and the parsing lines must stay in step.
        Dim param_Index_action_shapenodes_setposition = New ElementResolverParameter("Index", IntegerType.Id, False)
        action_shapenodes_setposition.Add(param_Index_action_shapenodes_setposition)
        Dim param_X1_action_shapenodes_setposition = New ElementResolverParameter("X1", DoubleType.Id, False)
        action_shapenodes_setposition.Add(param_X1_action_shapenodes_setposition)
        Dim param_Y1_action_shapenodes_setposition = New ElementResolverParameter("Y1", DoubleType.Id, False)
        action_shapenodes_setposition.Add(param_Y1_action_shapenodes_setposition)
        _actions.Add(action_shapenodes_setposition)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SetPosition"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapeNodesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.setposition"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setposition"
        End Get
    End Property

    Public Class action_shapenodes_setposition
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapenodes", attributes, ExcelShapeNodesType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends solely on the type id of the preceding element's result; the other
            ' arguments are ignored.
            If accessor.prev.result.TypeId = ExcelShapeNodesType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Because result is typed Object, the SetPosition call is resolved by name at run time
        ''' against whatever object the previous step produced.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result
            Dim result As Object = accessor.prev.result.Obj

            ' Parameters
            Dim Index_param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Nothing here checks the parsed values against the declared IntegerType or DoubleType
            ' ids; they go straight to the late-bound call.
            Dim X1_param_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim Y1_param_3 = ScriptUtils.ParseAccessorParam(accessor.param3)

            ' do it
            result.SetPosition(Index_param_1, X1_param_2, Y1_param_3)


            ' return empty
            accessor.result = EmptyType.Result()
            ' The shape-nodes object is not passed on; the step yields only the empty result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
