' Makes the worksheet-function Vdb call available to scripts with five, six or seven arguments,
' returning a Double. InitializeMetadata registers one action with seven parameters: Arg1 to Arg5
' typed Double, and Arg6 and Arg7 typed Object. It then adds the action to _actions, and the
' Export attribute makes the class discoverable through MEF. At run time CanHandle accepts the
' accessor only when the element before it is a worksheet-function object. Execute parses each
' supplied argument, calls Vdb with as many arguments as the matching branch allows, and stores
' the Double-wrapped outcome on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class VdbResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_vdb As New action_worksheetfunction_vdb(ResolverActionAttributes.None)
        ' The parameters are declared in the same order the arguments are passed to Vdb in
        ' Execute: five Double values, then two Object values.
        Dim param As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action_worksheetfunction_vdb.Add(param)
        Dim param2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action_worksheetfunction_vdb.Add(param2)
        Dim param3 As New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action_worksheetfunction_vdb.Add(param3)
        Dim param4 As New ElementResolverParameter("Arg4", DoubleType.Id, False)
        action_worksheetfunction_vdb.Add(param4)
        Dim param5 As New ElementResolverParameter("Arg5", DoubleType.Id, False)
        action_worksheetfunction_vdb.Add(param5)
        Dim param6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action_worksheetfunction_vdb.Add(param6)
        Dim param7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action_worksheetfunction_vdb.Add(param7)
        ' A single action covers all three argument counts; Execute picks the count at run time.
        _actions.Add(action_worksheetfunction_vdb)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Vdb"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Matches the DoubleType.Result built by each branch of Execute.
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.vdb"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "vdb"
        End Get
    End Property

    Public Class action_worksheetfunction_vdb

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the subject's type id decides, so an argument count outside five to seven still
            ' passes here and reaches Execute.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' The count checks run in the order five, six, seven, and the first that holds wins.
            ' For example, a call that fails Has5Params but passes Has6Params sends six parsed
            ' arguments to Vdb. If none holds, no call is made and accessor.result and
            ' accessor.resolved are left as they were.
            If (accessor.Has5Params) Then
                Dim app = accessor.prev.result.Obj
                ' Each raw parameter goes through ScriptUtils.ParseAccessorParam before being
                ' passed on, keeping the order in which it was supplied.
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)

                Dim opt As Object
                ' opt is declared Object, so whatever Vdb returns is handed to DoubleType.Result
                ' without a conversion here.
                opt = app.Vdb(arg1, arg2, arg3, arg4, arg5)

                accessor.result = DoubleType.Result(opt)
                accessor.resolved = True
            ElseIf (accessor.Has6Params) Then
                Dim app = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)

                Dim opt As Object
                ' The sixth argument follows the five Double ones, matching the Object-typed Arg6
                ' declared in InitializeMetadata.
                opt = app.Vdb(arg1, arg2, arg3, arg4, arg5, arg6)

                accessor.result = DoubleType.Result(opt)
                accessor.resolved = True
            ElseIf (accessor.Has7Params) Then
                Dim app = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)

                Dim opt As Object
                ' The seven-argument form also passes Arg7, the second Object-typed parameter.
                opt = app.Vdb(arg1, arg2, arg3, arg4, arg5, arg6, arg7)

                accessor.result = DoubleType.Result(opt)
                accessor.resolved = True
            End If
            ' Returns whatever accessor.result holds, which is the new Double result whenever one
            ' of the branches ran.
            Return accessor.result
        End Function

    End Class
End Class
