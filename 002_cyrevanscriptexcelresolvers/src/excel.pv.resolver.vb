' Exposes a script step that calls the late-bound Pv member of a worksheet-function object with
' three, four or five parsed script arguments. The value that comes back is wrapped as a double
' result. InitializeMetadata builds the single action and its five parameter descriptions. The
' action's CanHandle decides, from the previous result's type id, whether Execute runs. The export
' attribute lets a MEF composition container find the resolver as an IElementResolver.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PvResolver
    Inherits AbstractExcelResolver

    Public Class action_worksheetfunction_pv
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids given here match SubjectTypeIds and ResultTypeIds
            ' below, so the action and the resolver describe the same mapping.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous element's result is checked, not the parameter
            ' count, so Execute sees every count.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            Dim Arg1, Arg2, Arg3, Arg4, Arg5 As Object
            ' Branches run from three parameters up. With any other count nothing is called,
            ' accessor.resolved keeps its earlier value and the method returns whatever
            ' accessor.result already held.
            If accessor.Has3Params Then
                obj = accessor.prev.result.Obj
                Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' obj is declared as Object, so Pv is bound at run time, and a wrong argument
                ' count or type shows up as a runtime exception rather than a compile error.
                Dim ret = obj.Pv(Arg1, Arg2, Arg3)
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                obj = accessor.prev.result.Obj
                Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret = obj.Pv(Arg1, Arg2, Arg3, Arg4)
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                obj = accessor.prev.result.Obj
                Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ret = obj.Pv(Arg1, Arg2, Arg3, Arg4, Arg5)
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim _action As New action_worksheetfunction_pv(Nothing)
        ' Parameters are added in the order Execute reads param1 to param5. The first three are
        ' declared as doubles and the last two as plain objects, but Execute parses every one
        ' through ScriptUtils.ParseAccessorParam in the same way.
        _action.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        _action.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        _action.Add(New ElementResolverParameter("Arg3", DoubleType.Id, False))
        _action.Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
        _action.Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
        _actions.Add(_action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Pv"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.pv"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returning the shared Id keeps the instance type id and the static one identical.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pv"
        End Get
    End Property

End Class
