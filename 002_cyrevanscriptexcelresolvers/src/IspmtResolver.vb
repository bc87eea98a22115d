' Exposes the four-argument Ispmt call of a worksheet-function object to scripts, producing a
' double-valued element instead of a boolean one. The class is exported through MEF as an
' IElementResolver. InitializeMetadata declares four DoubleType parameters, Arg1 through Arg4.
' Execute takes the worksheet-function object from the previous accessor and parses param1 through
' param4 in order. It passes them positionally to a late-bound Ispmt call and wraps the answer
' with DoubleType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IspmtResolver
    Inherits AbstractExcelResolver


    Public Class action_worksheetfunction_ispmt
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type passed to the base constructor is DoubleType.Id, which must agree
            ' with ResultTypeIds and the DoubleType.Result wrap in Execute.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim Obj As Object = accessor.prev.result.Obj
            ' Each param is parsed separately and keeps its position, so script arguments 0.1, 1,
            ' 3, 1000 arrive as Arg1=0.1, Arg2=1, Arg3=3, Arg4=1000.
            Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim Arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
            ' Late-bound call; the four values are passed positionally in the same order they were
            ' declared.
            Dim Result As Object = Obj.Ispmt(Arg1, Arg2, Arg3, Arg4)
            ' Wrapped as a double rather than a boolean, unlike the other resolvers of this
            ' family.
            accessor.result = DoubleType.Result(Result)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_ispmt As New action_worksheetfunction_ispmt(ResolverActionAttributes.None)
        ' Parameter order here must match the param1 to param4 reads in Execute, since arguments
        ' are matched by position.
        action_worksheetfunction_ispmt.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        action_worksheetfunction_ispmt.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        action_worksheetfunction_ispmt.Add(New ElementResolverParameter("Arg3", DoubleType.Id, False))
        action_worksheetfunction_ispmt.Add(New ElementResolverParameter("Arg4", DoubleType.Id, False))
        _actions.Add(action_worksheetfunction_ispmt)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Ispmt"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.ispmt"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "ispmt"
        End Get
    End Property

End Class
