' Registers a script element named Prob that calls the Prob method of an Excel worksheet-function
' object and wraps the number it returns as a double result. InitializeMetadata builds one action
' with four declared parameters and adds it to the inherited _actions list. The nested action's
' CanHandle checks the type of the preceding element's result, and Execute then picks a call form
' by how many arguments the accessor carries. The outcome is stored on the accessor and also
' returned.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The MEF Export attribute lets a composition container supply this class wherever
''' IElementResolver implementations are imported.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ProbResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()

    Dim action1 As New action_worksheetfunction_prob(0)
    Dim o1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
    action1.Add(o1)
    Dim o2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
    action1.Add(o2)
    ' Arg3 is the only parameter declared with the double type; the other three are typed as plain
    ' objects.
    Dim o3 As New ElementResolverParameter("Arg3", DoubleType.Id, False)
    action1.Add(o3)
    Dim o4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
    action1.Add(o4)
    _actions.Add(action1)

  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "Prob"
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
      Return "excel.prob"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "prob"
    End Get
  End Property

  Public Class action_worksheetfunction_prob
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean

      ' Only the type of the preceding result is checked here, so a call with the wrong number of
      ' arguments still passes this test.
      If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
        Return True
      End If
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
      If accessor.Has3Params Then
        'worksheetfunction.Prob(Arg1, Arg2, Arg3)
        Dim s As Object = accessor.prev.result.Obj
        Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
        ' Because s is declared As Object, Prob is bound late, at run time, on whatever object the
        ' previous element produced.
        Dim t = s.Prob(Arg1, Arg2, Arg3)
        accessor.result = DoubleType.Result(t)
        accessor.resolved = True
      ElseIf accessor.Has4Params Then
        'worksheetfunction.Prob(Arg1, Arg2, Arg3, Arg4)
        Dim s As Object = accessor.prev.result.Obj
        Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim Arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
        Dim t = s.Prob(Arg1, Arg2, Arg3, Arg4)
        accessor.result = DoubleType.Result(t)
        accessor.resolved = True
      End If
      ' With any argument count other than three or four, neither branch runs, resolved is left
      ' unchanged, and the accessor's existing result is returned.
      Return accessor.result
    End Function
  End Class

End Class
