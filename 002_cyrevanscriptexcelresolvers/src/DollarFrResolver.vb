' Wraps the worksheet function DollarFr as a script element that takes two arguments and yields a
' double. InitializeMetadata declares the action and its two ObjectType parameters. CanHandle
' accepts only a worksheet-function result from the preceding element. Execute parses both
' argument expressions, calls DollarFr on that object and stores the wrapped double on the
' accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DollarFrResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_worksheetfunction_dollarfr = new action_worksheetfunction_dollarfr(0)  
    ' The parameters are added in order, and that order must match param1 and param2 as read in
    ' Execute.
    Dim p1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
    action_worksheetfunction_dollarfr.Add(p1)
    Dim p2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
    action_worksheetfunction_dollarfr.Add(p2)
    _actions.Add(action_worksheetfunction_dollarfr)
  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "DollarFr"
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
      Return "excel.dollarfr"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "dollarfr"
    End Get
  End Property

  Public Class action_worksheetfunction_dollarfr
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
        MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim inp = accessor.prev.result.Obj
      ' Each raw parameter is converted by ScriptUtils.ParseAccessorParam before the call.
      Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

      Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

      ' Both arguments are always passed, because this action has no one-argument branch. The
      ' return value is wrapped by DoubleType.Result, the accessor is marked resolved, and that
      ' same result is returned.
      Dim result = inp.DollarFr(param1,param2)
      accessor.result = DoubleType.Result(result)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
