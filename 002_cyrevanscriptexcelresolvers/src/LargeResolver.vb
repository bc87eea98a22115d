' Exposes the worksheet function Large to scripts: given a data set and a position k, Excel
' returns the k-th largest value, and this resolver wraps that number as a double.
' InitializeMetadata registers one action with two declared parameters, whose order matches
' accessor.param1 and accessor.param2 as read in Execute. CanHandle admits the action only after a
' step that produced an Excel worksheet function object.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LargeResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim worksheetfunction_large As New action_worksheetfunction_large(ResolverActionAttributes.None)
    ' Arg1 uses the generic object type because Excel accepts either a range or an array as the
    ' data set; Arg2 is the numeric position k.
    Dim parameter1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
    worksheetfunction_large.Add(parameter1)
    Dim parameter2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
    worksheetfunction_large.Add(parameter2)
    _actions.Add(worksheetfunction_large)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "Large"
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
      Return "excel.large"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "large"
    End Get
  End Property

  Public Class action_worksheetfunction_large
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
      Dim obj = accessor.prev.result.Obj
      ' Each raw parameter is converted by ScriptUtils.ParseAccessorParam before the call, in the
      ' same order as the parameters were declared.
      Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
      Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
      ' For example, with the values 3, 9 and 5 and a second argument of 2, Excel returns 5, which
      ' is then wrapped as a DoubleType result.
      Dim objResult = obj.Large(p1, p2)
      accessor.result = DoubleType.Result(objResult)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
