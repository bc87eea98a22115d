' Makes the worksheet function Proper callable from scripts on an Excel WorksheetFunction object.
' InitializeMetadata registers one action with a single string parameter named Arg1. Execute
' parses the script's first argument, passes it to Proper on the previous element's object, and
' wraps the returned value as a string result. There is no assignment branch, so Execute always
' performs the call.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class ProperResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_worksheetfunction_proper(CType(0, ResolverActionAttributes))
    ' This declares the only argument the action takes, typed with the string type id. Execute
    ' reads it back through accessor.param1.
    Dim param1 = New ElementResolverParameter("Arg1", StringType.Id, False)
    action0.Add(CType(param1, IElementResolverParameter))
    Me._actions.Add(CType(action0, IElementResolverAction))
  End Sub

      Public Overrides ReadOnly Property Name() As String
          Get
              Return "Proper"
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
      Return "excel.proper"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
      End Property

      Public Overrides ReadOnly Property ImageKeys() As String
          Get
              Return "proper"
          End Get
      End Property

      Public Class action_worksheetfunction_proper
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
      Dim obj1 = accessor.prev.result.Obj
      ' ParseAccessorParam converts the raw first argument before it is handed to the worksheet
      ' function. No other parameter is read.
      Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
      Dim obj2 = obj1.Proper(p0)
      ' CStr converts the call's return value to text so the result matches the StringType result
      ' id declared for this resolver.
      accessor.result = StringType.Result(CStr(obj2))
      accessor.resolved = True
      Return accessor.result
    End Function
      End Class
  End Class
