' Lets script call the worksheet-function Ppmt with four, five or six arguments.
' InitializeMetadata declares six parameters: the first four are Double-typed and the last two are
' Object-typed. CanHandle accepts the accessor only when the preceding result is a
' worksheet-function object. Execute picks an overload from the accessor's parameter-count flags,
' parses that many parameters in order, calls Ppmt on the wrapped object and wraps the returned
' value as a Double result. The class is exported through MEF as an IElementResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' WorksheetFunction.Ppmt Resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PpmtResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheetfunction_ppmt(0)
        ' The four Double parameters map to Ppmt's rate, period, number of periods and present
        ' value, which Execute reads from param1 through param4.
        Dim param1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(param1)
        Dim param2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action.Add(param2)
        Dim param3 As New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action.Add(param3)
        Dim param4 As New ElementResolverParameter("Arg4", DoubleType.Id, False)
        action.Add(param4)
        ' Arg5 and Arg6 are Object-typed, matching Ppmt's optional future value and type
        ' arguments. Execute passes them only when five or six parameters are present.
        Dim param5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action.Add(param5)
        Dim param6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action.Add(param6)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Ppmt"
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
            Return "excel.ppmt"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id so that lookups by type and lookups by instance see the same
            ' key.
            Return PpmtResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ppmt"
        End Get
    End Property

    ''' <summary>
    ''' WorksheetFunction.Ppmt Action.
    ''' </summary>
    Class action_worksheetfunction_ppmt
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute action.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The flags are tested in the order 4, 5, 6, and the first one that is true selects
            ' the call. If none is true, nothing is called, resolved is not set here, and whatever
            ' accessor.result already held is returned.
            If accessor.Has4Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' With four arguments the optional ones are left to Ppmt's defaults. For example,
                ' rate 0.01, period 1, 12 periods and present value 1000 pass straight through as
                ' Ppmt(0.01, 1, 12, 1000).
                Dim value As Object = obj.Ppmt(arg1, arg2, arg3, arg4)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Arg5 is passed on as parsed, with no conversion to Double, because its parameter
                ' is declared Object-typed.
                Dim value As Object = obj.Ppmt(arg1, arg2, arg3, arg4, arg5)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' The six-argument branch repeats the same steps with param6 added; each branch
                ' sets the result and the resolved flag itself.
                Dim value As Object = obj.Ppmt(arg1, arg2, arg3, arg4, arg5, arg6)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
