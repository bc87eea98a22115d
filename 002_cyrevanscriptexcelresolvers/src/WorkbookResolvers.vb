' Holds two application-level resolvers, NewWorkbook and NextLetter, each exported through MEF as
' its own IElementResolver. Both accept only a previous result tagged as the Excel application,
' and each registers a single action in InitializeMetadata. The NewWorkbook action wraps its
' return as an office new-file element, while the NextLetter action wraps its return as an Excel
' workbook. The two therefore send script evaluation down different type paths from the same kind
' of subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class NewWorkbookResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_application_newworkbook As New action_application_newworkbook(0)
    _actions.Add(action_application_newworkbook)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "NewWorkbook"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelApplicationType.Id
    End Get
  End Property

  ''' <summary>
  ''' The result type comes from the office library rather than from an Excel type, matching the
  ''' wrapper used in Execute.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return OfficeNewFileType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.newworkbook"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "newworkbook"
    End Get
  End Property

  Public Class action_application_newworkbook
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      ' The result id passed here agrees with ResultTypeIds above and with the wrapper used in
      ' Execute.
      MyBase.New("application", attributes, ExcelApplicationType.Id, OfficeNewFileType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim res = obj.NewWorkbook
      accessor.result = OfficeNewFileType.Result(res)
      accessor.resolved = True
      ' Returns the same object that was just stored on the accessor, so callers can use either
      ' one.
      Return accessor.result
    End Function
  End Class

End Class

<Export(GetType(IElementResolver))>
Public Class NextLetterResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_application_nextletter As New action_application_nextletter(0)
    _actions.Add(action_application_nextletter)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "NextLetter"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelApplicationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' NextLetter's result is declared as a workbook id, and Execute wraps the return in the same
      ' way.
      Return ExcelWorkbookType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.nextletter"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "nextletter"
    End Get
  End Property

  Public Class action_application_nextletter
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelWorkbookType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' This is the same exact id check as in the NewWorkbook action, so both resolvers accept the
      ' same subject.
      If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      ' The call is made on the previous step's object; if it throws, the lines that set the
      ' result and the resolved flag do not run.
      Dim res = obj.NextLetter
      accessor.result = ExcelWorkbookType.Result(res)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
