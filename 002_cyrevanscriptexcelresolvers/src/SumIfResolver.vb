' Maps the SumIf worksheet function onto the script engine, so scripts can call it on a worksheet
' function object and get a double back. The resolver is exported through MEF as an
' IElementResolver and registers one action with three declared arguments in InitializeMetadata.
' The engine checks through CanHandle that the preceding result is a worksheet function value.
' Execute then parses the supplied arguments and forwards them to SumIf on the wrapped object,
' choosing the two- or three-argument call by how many were given.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class SumIfResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionWorksheetfunctionSumif As New action_worksheetfunction_sumif(0)
        ' Arg1 is declared with the range type id, while Arg2 and Arg3 use the generic object
        ' type. The order here matches param1 through param3 in Execute.
        Dim parameterArg1 As New cyrevan.script.common.ElementResolverParameter("Arg1", ExcelRangeType.Id, False)
        actionWorksheetfunctionSumif.Add(parameterArg1)
        Dim parameterArg2 As New cyrevan.script.common.ElementResolverParameter("Arg2", cyrevan.script.common.ObjectType.Id, False)
        actionWorksheetfunctionSumif.Add(parameterArg2)
        Dim parameterArg3 As New cyrevan.script.common.ElementResolverParameter("Arg3", cyrevan.script.common.ObjectType.Id, False)
        actionWorksheetfunctionSumif.Add(parameterArg3)
        Me._actions.Add(actionWorksheetfunctionSumif)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SumIf"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.sumif"
        End Get
    End Property

    Overrides ReadOnly Property TypeId() As String
        Get
            Return Id()
        End Get
    End Property
    Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sumif"
        End Get
    End Property


    Public Class action_worksheetfunction_sumif
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Whether the action applies depends only on the type id of the preceding result being
            ' the worksheet function type.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function


        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Only two- or three-argument calls are forwarded. With any other count nothing is
            ' called, resolved is not set, and accessor.result is returned as it was. For example,
            ' SumIf(r, ">5") takes the first branch and SumIf(r, ">5", s) takes the second.
            If (accessor.Has2Params) Then
                Dim res As Object
                ' Each argument passes through ParseAccessorParam before the call, so the wrapped
                ' object receives the parsed values rather than the raw accessor params.
                Dim p1 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                res = accessor.prev.result.Obj.SumIf(p1, p2)
                ' The returned value is wrapped as a double result, the type the resolver
                ' advertises. Unlike a property write, the worksheet function object is not kept
                ' as the result.
                accessor.result = cyrevan.script.common.DoubleType.Result(res)
                accessor.resolved = True
            ElseIf (accessor.Has3Params) Then
                Dim res As Object
                Dim p1 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)
                ' The third argument is parsed and forwarded the same way, so the wrapped SumIf
                ' receives exactly three arguments in the declared order.
                res = accessor.prev.result.Obj.SumIf(p1, p2, p3)
                accessor.result = cyrevan.script.common.DoubleType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
