' Wraps the worksheet function Dollar as a script element that produces a string and accepts one
' or two arguments. InitializeMetadata declares a DoubleType first parameter and an ObjectType
' second parameter. CanHandle accepts only a worksheet-function result from the preceding element.
' Execute picks the call form from the accessor's argument count, parses each argument with
' ScriptUtils.ParseAccessorParam, calls Dollar on the function object and wraps the return in a
' StringType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DollarResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_worksheetfunction_dollar = new action_worksheetfunction_dollar(0)  
    ' The declaration order here must match param1 and param2 as read in Execute.
    Dim p1 = New ElementResolverParameter("Arg1", DoubleType.Id, False)
    action_worksheetfunction_dollar.Add(p1)
    Dim p2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
    action_worksheetfunction_dollar.Add(p2)
    _actions.Add(action_worksheetfunction_dollar)
  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "Dollar"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelWorksheetFunctionType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return StringType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.dollar"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "dollar"
    End Get
  End Property

  Public Class action_worksheetfunction_dollar
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
        MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Has1Params is tested first. A one-argument call such as Dollar(5) therefore maps to
      ' inp.Dollar(param1), and a two-argument call maps to inp.Dollar(param1, param2).
      If accessor.Has1Params Then
        Dim inp = accessor.prev.result.Obj
        Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

        Dim result = inp.Dollar(param1)
        accessor.result = StringType.Result(result)
        accessor.resolved = True
      ElseIf accessor.Has2Params Then
        Dim inp = accessor.prev.result.Obj
        Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

        Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

        Dim result = inp.Dollar(param1,param2)
        accessor.result = StringType.Result(result)
        accessor.resolved = True
      End If
      
      ' If neither flag is set, nothing is assigned in this method, resolved is left unchanged,
      ' and whatever accessor.result already holds is returned.
      Return accessor.result
    End Function
  End Class
End Class
