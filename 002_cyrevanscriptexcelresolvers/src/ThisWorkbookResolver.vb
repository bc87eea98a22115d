' Resolves the script element ThisWorkbook on an Excel application value and produces an Excel
' workbook value. InitializeMetadata registers a single action. CanHandle accepts only when the
' previous step in the access chain produced a result with the Excel application type id. Execute
' then reads ThisWorkbook from the object held in that result. Execute has only a read path and
' never looks at isSettingValue.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Export publishes the class under the IElementResolver contract for MEF, so a container that
''' imports that contract discovers it without explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ThisWorkbookResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_application_thisworkbook As New action_application_thisworkbook(0)
    _actions.Add(action_application_thisworkbook)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "ThisWorkbook"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelApplicationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelWorkbookType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.thisworkbook"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return ThisWorkbookResolver.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "thisworkbook"
    End Get
  End Property

  Public Class action_application_thisworkbook
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelWorkbookType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver,
                                        scope As Scope,
                                        context As ElementContext,
                                        accessor As ElementAccessor) As Boolean
      ' The match depends only on the type id of the preceding result; the resolver, scope and
      ' context arguments are not consulted.
      If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver,
                                      scope As Scope,
                                      context As ElementContext,
                                      accessor As ElementAccessor) As Object

      ' The workbook is wrapped by ExcelWorkbookType.Result, stored on the accessor with resolved
      ' set to True, and also returned, so the value can be read from either place.
      Dim application = accessor.prev.result.Obj
      Dim thisworkbook = application.ThisWorkbook
      accessor.result = ExcelWorkbookType.Result(thisworkbook)
      accessor.resolved = True
      Return accessor.result

    End Function
  End Class

End Class
