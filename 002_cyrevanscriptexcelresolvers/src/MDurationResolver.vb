' Makes the MDuration worksheet function callable from scripts on an Excel WorksheetFunction
' object, and yields a Double. InitializeMetadata declares six parameters, Arg1 to Arg6, on a
' single action. Execute chooses between a five-argument call and a six-argument call by asking
' the accessor how many parameters it carries. It parses each argument in order with
' ScriptUtils.ParseAccessorParam and stores the wrapped result on the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class MDurationResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_worksheetfunction_mduration(Nothing)
        ' All six parameters are declared with the same ObjectType id and False flag. Execute
        ' below calls MDuration with only five or six of them, passed by position from param1 to
        ' param6.
        Dim Parameter_MDuration_Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action1.Add(Parameter_MDuration_Arg1)
        Dim Parameter_MDuration_Arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action1.Add(Parameter_MDuration_Arg2)
        Dim Parameter_MDuration_Arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action1.Add(Parameter_MDuration_Arg3)
        Dim Parameter_MDuration_Arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action1.Add(Parameter_MDuration_Arg4)
        Dim Parameter_MDuration_Arg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action1.Add(Parameter_MDuration_Arg5)
        Dim Parameter_MDuration_Arg6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action1.Add(Parameter_MDuration_Arg6)
        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "MDuration"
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
            Return "excel.mduration"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mduration"
        End Get
    End Property

    Public Class action_worksheetfunction_mduration
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Has5Params is tested before Has6Params, so a five-argument call takes this branch.
            ' If neither test passes, no call is made, resolved is not set, and accessor.result is
            ' returned exactly as it was on entry.
            If accessor.Has5Params Then
                Dim owner = accessor.prev.result.Obj
                'local variable to refer each parameter
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)

                Dim objResult = owner.MDuration(arg1, arg2, arg3, arg4, arg5)
                accessor.result = DoubleType.Result(objResult)
                accessor.resolved = True

            ElseIf accessor.Has6Params Then
                ' The six-argument form adds param6 as the last positional argument, and the
                ' arguments keep their order. For example, script arguments a, b, c, d, e, f
                ' become MDuration(a, b, c, d, e, f).
                Dim owner = accessor.prev.result.Obj
                'local variable to refer each parameter
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)

                Dim objResult = owner.MDuration(arg1, arg2, arg3, arg4, arg5, arg6)

                ' Both branches wrap the value with DoubleType.Result, which agrees with
                ' ResultTypeIds.
                accessor.result = DoubleType.Result(objResult)
                accessor.resolved = True

            End If
            Return accessor.result
        End Function

    End Class

End Class
