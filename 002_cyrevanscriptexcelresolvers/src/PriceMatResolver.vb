' Forwards a script call to the worksheet-function object's PriceMat member and returns its value
' as a double. InitializeMetadata declares six Object-typed parameters, Arg1 to Arg6. Execute
' chooses between a five-argument and a six-argument call from the accessor's argument count, so
' the sixth argument may be omitted. Each argument is converted by ScriptUtils.ParseAccessorParam
' before the call, and the value is wrapped with DoubleType.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "PriceMat"


''' <summary>
''' PriceMat
''' </summary>
<Export(GetType(IElementResolver))> Public Class PriceMatResolver : Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PriceMat"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Only the worksheet-function type is accepted as the subject of this step.
            Return String.Join(",", {ExcelWorksheetFunctionType.Id})
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Both call forms in Execute produce a DoubleType result, matching this single
            ' declared type.
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pricemat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pricemat"
        End Get
    End Property

    'Initialize metadata for resolver
    Protected Overrides Sub InitializeMetadata()
        'Add pricemat function
        Dim action_worksheetfunction_pricemat As New action_worksheetfunction_pricemat(ResolverActionAttributes.none)

        ' Added in the same order that Execute reads param1 through param6.
        Dim p0 As New ElementResolverParameter("Arg1", ObjectType.Id, False) : action_worksheetfunction_pricemat.Add(p0)
        Dim p1 As New ElementResolverParameter("Arg2", ObjectType.Id, False) : action_worksheetfunction_pricemat.Add(p1)
        Dim p2 As New ElementResolverParameter("Arg3", ObjectType.Id, False) : action_worksheetfunction_pricemat.Add(p2)
        Dim p3 As New ElementResolverParameter("Arg4", ObjectType.Id, False) : action_worksheetfunction_pricemat.Add(p3)
        Dim p4 As New ElementResolverParameter("Arg5", ObjectType.Id, False) : action_worksheetfunction_pricemat.Add(p4)
        Dim p5 As New ElementResolverParameter("Arg6", ObjectType.Id, False) : action_worksheetfunction_pricemat.Add(p5)
        _actions.Add(action_worksheetfunction_pricemat)
    End Sub


    ''' <summary>
    ''' PriceMat action for worksheetfunction object <param name="Arg1">The Arg1</param> <param name="Arg2">The Arg2</param> <param name="Arg3">The Arg3</param> <param name="Arg4">The Arg4</param> <param name="Arg5">The Arg5</param> <param name="Arg6">The Arg6</param>
    ''' </summary>
    Public Class action_worksheetfunction_pricemat : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Claims the step only when the preceding result carries the worksheet-function type
            ' id.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        'Execute PriceMat
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' For example, with five arguments the first branch passes param1 to param5 as p0 to
            ' p4. With six arguments the second branch adds param6 as p5. Any other count runs
            ' neither branch, so resolved stays unset and accessor.result is returned unchanged.
            If accessor.Has5Params Then
                Dim wsf = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five-argument form; the returned value becomes the double result of the step.
                Dim result = wsf.PriceMat(p0, p1, p2, p3, p4)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim wsf = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six-argument form, with the parsed sixth argument passed through as the last
                ' argument.
                Dim result = wsf.PriceMat(p0, p1, p2, p3, p4, p5)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            ' The result is both stored on the accessor and returned, so either path gives the
            ' caller the same value.
            Return accessor.result
        End Function


    End Class 'End of worksheetfunction.pricemat

End Class
#End Region
