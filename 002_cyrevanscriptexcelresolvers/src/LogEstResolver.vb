' Exposes the worksheet function's LogEst member to scripts, called with one to four arguments.
' InitializeMetadata registers one action with four Object-typed arguments, and CanHandle accepts
' it only when the preceding element resolved to a worksheet-function object. Execute picks the
' call form from the accessor's argument-count flags and parses each forwarded argument with
' ScriptUtils.ParseAccessorParam. It then calls LogEst through late binding and wraps the return
' as a generic Object rather than a number, matching ResultTypeIds. The accessor carries the
' target in prev.result and receives the outcome in result and resolved.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class LogEstResolver
    Inherits AbstractExcelResolver

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.logest"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_worksheetfunction_logest = New action_worksheetfunction_logest(Nothing)

        ' Four parameters are declared even though Execute also accepts shorter calls; the
        ' Has1Params to Has4Params checks decide how many of them are actually forwarded.
        Dim param1 As cyrevan.script.common.ElementResolverParameter = New cyrevan.script.common.ElementResolverParameter("Arg1", cyrevan.script.common.ObjectType.Id, False)
        action.Add(param1)

        Dim param2 As cyrevan.script.common.ElementResolverParameter = New cyrevan.script.common.ElementResolverParameter("Arg2", cyrevan.script.common.ObjectType.Id, False)
        action.Add(param2)

        Dim param3 As cyrevan.script.common.ElementResolverParameter = New cyrevan.script.common.ElementResolverParameter("Arg3", cyrevan.script.common.ObjectType.Id, False)
        action.Add(param3)

        Dim param4 As cyrevan.script.common.ElementResolverParameter = New cyrevan.script.common.ElementResolverParameter("Arg4", cyrevan.script.common.ObjectType.Id, False)
        action.Add(param4)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LogEst"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return cyrevan.script.excel.ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is Object rather than Double because every branch of Execute wraps
            ' LogEst's return with ObjectType.Result.
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "logest"
        End Get
    End Property

    Class action_worksheetfunction_logest
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, cyrevan.script.excel.ExcelWorksheetFunctionType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' This uses the same subject check as the metadata: the previous result's type id must
            ' equal the worksheet-function type id exactly.
            If (accessor.prev.result.TypeId = cyrevan.script.excel.ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]

            ' The branches are tried from one argument upward, and the first true flag wins. Each
            ' branch forwards exactly that many parsed arguments. For example, a script call with
            ' two arguments reaches LogEst(p1, p2), and param3 and param4 are never read.
            If accessor.Has1Params Then
                Dim target As Object = accessor.prev.result.Obj

                Dim p1 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result As Object = target.LogEst(p1)
                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                Dim target As Object = accessor.prev.result.Obj

                Dim p1 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result As Object = target.LogEst(p1, p2)
                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has3Params Then
                Dim target As Object = accessor.prev.result.Obj

                Dim p1 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result As Object = target.LogEst(p1, p2, p3)
                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has4Params Then
                Dim target As Object = accessor.prev.result.Obj

                Dim p1 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The four-argument form passes every declared parameter in declaration order,
                ' Arg1 through Arg4.
                Dim result As Object = target.LogEst(p1, p2, p3, p4)
                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True

            End If

            ' When no count flag is set, no branch runs, so resolved is not set here and
            ' accessor.result is returned exactly as it was on entry.
            Return accessor.result
        End Function
    End Class

End Class
