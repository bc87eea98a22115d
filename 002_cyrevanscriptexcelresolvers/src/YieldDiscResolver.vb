' Exposes YieldDisc on an Excel worksheet function object to scripts, returning a double. It
' forwards four or five parsed arguments through a late-bound call. InitializeMetadata declares
' five Object-typed parameters for one action, and CanHandle matches only a previous worksheet
' function result. Execute selects the call form from the accessor's parameter count, then stores
' the wrapped result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class YieldDiscResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_worksheetfunction_yielddisc(ResolverActionAttributes.None)
        ' Arg1 through Arg5 are registered in positional order, and accessor.param1 to param5 in
        ' Execute line up with them one to one.
        Dim aParameter0 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action0.Add(aParameter0)
        Dim aParameter1 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action0.Add(aParameter1)
        Dim aParameter2 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action0.Add(aParameter2)
        Dim aParameter3 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action0.Add(aParameter3)
        Dim aParameter4 = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action0.Add(aParameter4)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "YieldDisc"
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
            Return "excel.yielddisc"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id ' "excel.yielddisc"
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "yielddisc"
        End Get
    End Property

    Class action_worksheetfunction_yielddisc : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is checked here; the argument count is dealt
            ' with later in Execute.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Four parameters call the four-argument form, so four script arguments become
            ' YieldDisc(arg1, arg2, arg3, arg4); five parameters add arg5 as the last argument.
            If accessor.Has4Params Then
                Dim o As Object = accessor.prev.result.Obj
                ' ScriptUtils.ParseAccessorParam turns each raw accessor parameter into the value
                ' passed at that position.
                Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Because o is typed Object, the YieldDisc call is bound at run time with the
                ' argument count given here.
                Dim retObj = o.YieldDisc(arg1, arg2, arg3, arg4)
                accessor.result = DoubleType.Result(retObj)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim o As Object = accessor.prev.result.Obj
                Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arg5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' The fifth argument is appended last, after the same four used by the shorter
                ' form.
                Dim retObj = o.YieldDisc(arg1, arg2, arg3, arg4, arg5)
                accessor.result = DoubleType.Result(retObj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
