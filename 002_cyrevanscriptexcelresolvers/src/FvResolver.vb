' Maps the worksheet Fv call onto the script engine and is discovered through MEF as an
' IElementResolver. One action declares five parameters: three typed as doubles and two as
' objects. Execute picks an Fv overload by how many arguments the accessor carries. CanHandle
' first requires the previous element's result to be a worksheet-function value. Each branch wraps
' the returned number as a double and writes it back to the accessor together with the resolved
' flag.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class FvResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_worksheetfunction_fv(ResolverActionAttributes.None)
        ' Parameters are declared in call order. Every branch of Execute forwards Arg1 to Arg3,
        ' while Arg4 and Arg5 are forwarded only in the four- and five-argument branches.
        action1.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        action1.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        action1.Add(New ElementResolverParameter("Arg3", DoubleType.Id, False))
        action1.Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
        action1.Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Fv"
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
            Return "excel.fv"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returning the shared Id keeps the key in one place, and callers can also read it
            ' without an instance.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "fv"
        End Get
    End Property

    Public Class action_worksheetfunction_fv
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action accepts only when the previous element's result has the
            ' worksheet-function type id, which matches SubjectTypeIds.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The counts are tested from three upward and the first true check wins. Each branch
            ' parses exactly as many parameters as it forwards, so a three-argument call reaches
            ' this branch and never reads param4 or param5.
            If (accessor.Has3Params) Then
                Dim workItself = accessor.prev.result.Obj
                Dim param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param_3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim workResult = workItself.Fv(param_1, param_2, param_3)

                accessor.result = DoubleType.Result(workResult)
                accessor.resolved = True
            ElseIf (accessor.Has4Params) Then
                Dim workItself = accessor.prev.result.Obj
                Dim param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param_3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param_4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim workResult = workItself.Fv(param_1, param_2, param_3, param_4)

                accessor.result = DoubleType.Result(workResult)
                accessor.resolved = True
            ElseIf (accessor.Has5Params) Then
                Dim workItself = accessor.prev.result.Obj
                Dim param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param_3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param_4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param_5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim workResult = workItself.Fv(param_1, param_2, param_3, param_4, param_5)

                accessor.result = DoubleType.Result(workResult)
                accessor.resolved = True
            End If
            ' If no count check matches, no branch sets result or resolved, so whatever
            ' accessor.result already held is returned and resolved is not set here.
            Return accessor.result
        End Function
    End Class
End Class
