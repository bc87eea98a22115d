' Exposes the Duration worksheet function as an element resolver with a single action.
' InitializeMetadata declares six parameters for that action. CanHandle accepts only an element
' that follows a worksheet-function object. Execute forwards either five or six parsed arguments
' to that object's Duration and wraps the returned value as a double.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets MEF composition discover this resolver as an IElementResolver. The
''' empty public constructor is what MEF uses to create it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DurationResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Application.WorksheetFunction.Duration(Arg1 As Object,  Arg2 As Object,  Arg3 As Object,  Arg4 As Object,  Arg5 As Object,  Arg6 As Object) As Double
        Dim action_worksheetfunction_duration As New action_worksheetfunction_duration(0)

        ' Parameters are declared in the same order Execute reads param1 through param6, so the
        ' declared names line up with the forwarded positions.
        Dim param_worksheetfunction_duration_arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_duration.Add(param_worksheetfunction_duration_arg1)

        Dim param_worksheetfunction_duration_arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_duration.Add(param_worksheetfunction_duration_arg2)

        Dim param_worksheetfunction_duration_arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_duration.Add(param_worksheetfunction_duration_arg3)

        Dim param_worksheetfunction_duration_arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction_duration.Add(param_worksheetfunction_duration_arg4)

        Dim param_worksheetfunction_duration_arg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action_worksheetfunction_duration.Add(param_worksheetfunction_duration_arg5)

        ' Arg6 is declared like the other five, yet Execute also accepts a call written with only
        ' the first five arguments.
        Dim param_worksheetfunction_duration_arg6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action_worksheetfunction_duration.Add(param_worksheetfunction_duration_arg6)

        _actions.Add(action_worksheetfunction_duration)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Duration"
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
            ' The id is Shared so it can be read without an instance; TypeId returns the same
            ' string.
            Return "excel.duration"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "duration"
        End Get
    End Property

    ' Application.WorksheetFunction.Duration(Arg1 As Object,  Arg2 As Object,  Arg3 As Object,  Arg4 As Object,  Arg5 As Object,  Arg6 As Object) As Double
    Public Class action_worksheetfunction_duration
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject type id and result type id here agree with CanHandle's check and with
            ' the DoubleType.Result wrapping in Execute.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match rests only on the previous element's result type id. The argument count is
            ' examined later, in Execute.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The call is chosen by argument count. With five arguments, as in Duration(a, b, c,
            ' d, e), Arg6 is left out of the call entirely rather than passed as an empty value.
            ' With six, all six are forwarded. With any other count neither branch runs.
            If accessor.Has5Params Then
                Dim result0 = accessor.prev.result.Obj
                Dim paramArg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim paramArg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim paramArg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim paramArg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim paramArg5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Each argument is parsed through ScriptUtils.ParseAccessorParam before Duration
                ' is called on the previous element's object.
                Dim result = result0.Duration(paramArg1, paramArg2, paramArg3, paramArg4, paramArg5)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim result0 = accessor.prev.result.Obj
                Dim paramArg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim paramArg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim paramArg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim paramArg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim paramArg5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim paramArg6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' The six-argument form repeats the five-argument parsing and adds param6 as the
                ' last position.
                Dim result = result0.Duration(paramArg1, paramArg2, paramArg3, paramArg4, paramArg5, paramArg6)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            ' This is reached in every case. When neither branch ran, resolved stays as it was and
            ' the caller gets whatever accessor.result already held.
            Return accessor.result
        End Function

    End Class

End Class
