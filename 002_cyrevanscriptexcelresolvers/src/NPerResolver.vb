' Exposes the Excel worksheet NPer function to scripts as an element resolver that turns a
' worksheet-function value into a double. InitializeMetadata registers one action with five
' declared parameters in the inherited action list. The nested action accepts an element only when
' the previous element's result has the worksheet-function type. Execute then takes that object,
' parses three, four or five accessor parameters, calls its NPer, and stores the wrapped double
' back on the accessor.
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF export lets composition discover this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class NPerResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' The action gets no attributes. The first three parameters are doubles and the last two
        ' are Object, matching NPer's optional future value and payment-timing arguments.
        Dim action As New action_worksheetfunction_nper(Nothing)
        action.Add(New ElementResolverParameter("Arg1", DoubleType.Id))
        action.Add(New ElementResolverParameter("Arg2", DoubleType.Id))
        action.Add(New ElementResolverParameter("Arg3", DoubleType.Id))
        action.Add(New ElementResolverParameter("Arg4", ObjectType.Id))
        action.Add(New ElementResolverParameter("Arg5", ObjectType.Id))
        ' This is the only action added here, so every call to this resolver goes through it.
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NPer"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.nper"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "nper"
        End Get
    End Property

    Public Class action_worksheetfunction_nper
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the action name, the subject type it applies to and the double result type to
            ' the base action.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the preceding element's result type is checked; the parameters are not
            ' validated here.
            If accessor.prev.result.TypeId <> ExcelWorksheetFunctionType.Id Then Return False
            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Arg1 is the worksheet-function object itself, so script parameters shift by one.
            ' With 3 params, param1..param3 become rate, payment and present value.
            If accessor.Has3Params Then
                Dim Arg1 = accessor.prev.result.Obj, _
                    Arg2 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    Arg3 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    Arg4 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    Result = Arg1.NPer(Arg2, Arg3, Arg4)
                accessor.result = cyrevan.script.common.DoubleType.Result(Result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' A fourth script parameter is forwarded as NPer's future value.
                Dim Arg1 = accessor.prev.result.Obj, _
                    Arg2 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    Arg3 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    Arg4 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    Arg5 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    Result = Arg1.NPer(Arg2, Arg3, Arg4, Arg5)
                accessor.result = cyrevan.script.common.DoubleType.Result(Result)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' A fifth script parameter is forwarded as NPer's payment-timing type.
                Dim Arg1 = accessor.prev.result.Obj, _
                    Arg2 = ScriptUtils.ParseAccessorParam(accessor.param1), _
                    Arg3 = ScriptUtils.ParseAccessorParam(accessor.param2), _
                    Arg4 = ScriptUtils.ParseAccessorParam(accessor.param3), _
                    Arg5 = ScriptUtils.ParseAccessorParam(accessor.param4), _
                    Arg6 = ScriptUtils.ParseAccessorParam(accessor.param5), _
                    Result = Arg1.NPer(Arg2, Arg3, Arg4, Arg5, Arg6)
                accessor.result = cyrevan.script.common.DoubleType.Result(Result)
                accessor.resolved = True
            End If

            ' If the parameter count matches no branch, result and resolved are left as they were,
            ' and the existing result is returned.
            Return accessor.result
        End Function
    End Class

End Class
