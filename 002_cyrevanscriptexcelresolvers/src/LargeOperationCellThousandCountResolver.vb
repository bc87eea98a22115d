' Lets a script read or set the LargeOperationCellThousandCount setting of the Excel application
' as an integer. A single action is registered for the application subject type. Its Execute
' splits on accessor.isSettingValue: a write assigns the script value to the application object,
' and a read wraps the current value as an IntegerType result. In both cases the accessor is
' marked resolved and its result is returned.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LargeOperationCellThousandCountResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim application_largeoperationcellthousandcount As New action_application_largeoperationcellthousandcount(ResolverActionAttributes.None)
    _actions.Add(application_largeoperationcellthousandcount)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "LargeOperationCellThousandCount"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelApplicationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.largeoperationcellthousandcount"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "largeoperationcellthousandcount"
    End Get
  End Property

  Public Class action_application_largeoperationcellthousandcount
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      ' Since the subject is the Excel application, CanHandle below rejects any previous result
      ' carrying a different type id.
      MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        'set value
        Dim valueString = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
        Dim obj = accessor.prev.result.Obj
        obj.LargeOperationCellThousandCount = valueString
        ' Keeping the previous result means a set evaluates to the application object rather than
        ' the new count, so later steps can continue on the application.
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else
        Dim obj = accessor.prev.result.Obj
        Dim objResult = obj.LargeOperationCellThousandCount
        ' IntegerType.Result wraps the value the application reports, so the read result carries
        ' the integer type id declared in ResultTypeIds.
        accessor.result = IntegerType.Result(objResult)
        accessor.resolved = True
      End If

      Return accessor.result
    End Function
  End Class

End Class
