Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exposes an Excel NOMINAL worksheet-function call as a script resolver that takes a
''' worksheet-function subject and yields a double. InitializeMetadata registers one action with two
''' Id-typed parameters. At run time CanHandle checks the previous accessor result, and then Execute
''' parses both parameters, calls Nominal on the previous result's object, stores the tagged double
''' in the accessor and marks it resolved.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class NominalResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_worksheetfunction_nominal As New action_worksheetfunction_nominal(0)
    ' Order follows the worksheet function's arguments. Execute reads param1 and then param2.
    Dim Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
    action_worksheetfunction_nominal.Add(Arg1)
    Dim Arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
    action_worksheetfunction_nominal.Add(Arg2)
    ' Without this Add, the action is not in _actions, so the resolver has no action to offer.
    _actions.Add(action_worksheetfunction_nominal)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "Nominal"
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
      Return "excel.nominal"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      ' Returns the shared Id, so the instance and shared identifiers cannot drift apart.
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "nominal"
    End Get
  End Property

  Public Class action_worksheetfunction_nominal
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      ' The subject and result type ids passed here match SubjectTypeIds and ResultTypeIds.
      MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Only the previous result's TypeId is checked; parameters are not inspected, and every
      ' other type returns False.
      If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Execute does not recheck the type and relies on CanHandle having accepted this accessor
      ' first.
      Dim obj = accessor.prev.result.Obj
      ' Each argument goes through ScriptUtils.ParseAccessorParam before the call.
      Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
      Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
      ' Nominal takes an effective annual rate and the number of compounding periods per year.
      ' For example, 0.053543 with 4 gives about 0.0525.
      Dim res = obj.Nominal(Arg1, Arg2)
      ' Tagged as a double, matching ResultTypeIds.
      accessor.result = DoubleType.Result(res)
      ' The resolved flag is set only after the result is stored, and that same value is returned.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
