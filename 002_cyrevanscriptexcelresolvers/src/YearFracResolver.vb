' Maps a script call of YearFrac on an Excel worksheet function object to a late-bound call with
' two or three arguments, returning a double. InitializeMetadata declares three Object-typed
' parameters on one action. CanHandle accepts only a previous worksheet function result. Execute
' picks the call form from the number of parameters the accessor carries, parses each with
' ScriptUtils.ParseAccessorParam, and wraps the result with DoubleType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class YearFracResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_worksheetfunction_yearfrac(ResolverActionAttributes.None)
        ' Three parameters are declared, Arg1 to Arg3 in call order; Execute also accepts a call
        ' that gives only the first two.
        Dim aParameter0 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action0.Add(aParameter0)
        Dim aParameter1 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action0.Add(aParameter1)
        Dim aParameter2 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action0.Add(aParameter2)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "YearFrac"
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
            Return "excel.yearfrac"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id ' "excel.yearfrac"
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "yearfrac"
        End Get
    End Property

    Class action_worksheetfunction_yearfrac : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The two-argument form is tested first: a call with two parameters becomes
            ' YearFrac(arg1, arg2), while three parameters take the next branch.
            If accessor.Has2Params Then
                Dim o As Object = accessor.prev.result.Obj
                ' Each raw accessor parameter is converted by ScriptUtils.ParseAccessorParam and
                ' then passed in the same position to the late-bound call.
                Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Late binding on o means the member and its argument count are matched at run
                ' time, not at compile time.
                Dim retObj = o.YearFrac(arg1, arg2)
                accessor.result = DoubleType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim o As Object = accessor.prev.result.Obj
                Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim retObj = o.YearFrac(arg1, arg2, arg3)
                accessor.result = DoubleType.Result(retObj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
