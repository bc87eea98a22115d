' Exposes the worksheet function IntRate to the script engine as an element resolver.
' InitializeMetadata registers one nested action that declares five positional arguments. That
' action accepts an element only when the preceding step produced a worksheet-function object. It
' then forwards four or five parsed arguments to IntRate on that object and stores the returned
' number on the accessor as a Double result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.core

''' <summary>
''' The MEF export lets a composition container pick up this class as an IElementResolver without
''' explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class IntRateResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheetfunction_intrate(0)
        ' Parameters are added in the same order in which Execute reads accessor.param1 through
        ' param5; the fifth is used only by the five-argument branch.
        Dim param1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(param1)
        Dim param2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(param2)
        Dim param3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action.Add(param3)
        Dim param4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action.Add(param4)
        Dim param5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action.Add(param5)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IntRate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The single subject type here is the same one CanHandle tests, so the metadata and
            ' the runtime check agree.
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
            Return "excel.intrate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "intrate"
        End Get
    End Property

    Public Class action_worksheetfunction_intrate 'worksheetfunction.intrate(settlement, maturity, investment, redemption, [basis]) 
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Argument count is not checked here, so an element with an unsupported count still
            ' passes, and Execute then sets nothing on the accessor.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Has4Params is tested before Has5Params, and the first that holds picks the call; the
            ' second branch also passes Basis. If neither holds, resolved is left unchanged and
            ' whatever accessor.result already held is returned.
            If accessor.Has4Params Then
                Dim o = accessor.prev.result.Obj
                Dim Settlement = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Maturity = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Investment = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Redemption = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim r = o.IntRate(Settlement, Maturity, Investment, Redemption)
                ' The raw return value is wrapped as a Double result, matching ResultTypeIds.
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim o = accessor.prev.result.Obj
                Dim Settlement = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Maturity = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Investment = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Redemption = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Basis = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim r = o.IntRate(Settlement, Maturity, Investment, Redemption, Basis)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
