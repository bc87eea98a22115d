' Exposes the worksheet function Ipmt to scripts as an element resolver. InitializeMetadata
' registers one action with six positional arguments, the first four declared Double and the last
' two Object. The action accepts only a worksheet-function object as the previous result. Execute
' picks a branch by how many arguments were supplied, parses each with
' ScriptUtils.ParseAccessorParam, calls Ipmt on that object with four, five or six values, and
' stores the number as a Double result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.core

<Export(GetType(IElementResolver))>
Public Class IpmtResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheetfunction_ipmt(0)
        ' Execute parses all six arguments through the same ParseAccessorParam call, whether they
        ' are declared Double or Object here.
        Dim param1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(param1)
        Dim param2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action.Add(param2)
        Dim param3 As New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action.Add(param3)
        Dim param4 As New ElementResolverParameter("Arg4", DoubleType.Id, False)
        action.Add(param4)
        ' Arg5 and Arg6 are the two trailing inputs, reached only by the five- and six-argument
        ' branches.
        Dim param5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action.Add(param5)
        Dim param6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action.Add(param6)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Ipmt"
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
            Return "excel.ipmt"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ipmt"
        End Get
    End Property

    Public Class action_worksheetfunction_ipmt 'worksheetfunction.ipmt(Rate, Per, Nper, Pv, Fv, Type) 
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' No argument count is checked here, so a call the three branches do not cover still
            ' passes, and Execute leaves the accessor as it was.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Has4Params, Has5Params and Has6Params are tested in that order, and the first that
            ' holds picks the call. Each branch repeats the parsing of the shared leading
            ' arguments rather than building on the previous one.
            If accessor.Has4Params Then
                Dim o = accessor.prev.result.Obj
                Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim r = o.Ipmt(Arg1, Arg2, Arg3, Arg4)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim o = accessor.prev.result.Obj
                Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Here Arg5 is passed without Arg6.
                Dim r = o.Ipmt(Arg1, Arg2, Arg3, Arg4, Arg5)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim o = accessor.prev.result.Obj
                Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Only this branch forwards Arg6.
                Dim r = o.Ipmt(Arg1, Arg2, Arg3, Arg4, Arg5, Arg6)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            End If
            ' If no branch ran, this is whatever result the accessor already carried.
            Return accessor.result
        End Function
    End Class

End Class
