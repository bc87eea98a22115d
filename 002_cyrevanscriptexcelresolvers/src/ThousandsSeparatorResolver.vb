' Exposes the Excel application's ThousandsSeparator member to scripts as a string element that
' can be read or assigned. InitializeMetadata registers one action, which matches only when the
' previous result carries the Excel application type id. Execute either writes the script's value
' into the application or reads the current separator and wraps it as a string result. Both
' branches mark the accessor resolved and return accessor.result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ThousandsSeparatorResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_application_thousandsseparator As New action_application_thousandsseparator(0)
    _actions.Add(action_application_thousandsseparator)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "ThousandsSeparator"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelApplicationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return StringType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.thousandsseparator"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return ThousandsSeparatorResolver.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "thousandsseparator"
    End Get
  End Property

  Public Class action_application_thousandsseparator
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver,
                                        scope As Scope,
                                        context As ElementContext,
                                        accessor As ElementAccessor) As Boolean
      If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver,
                                      scope As Scope,
                                      context As ElementContext,
                                      accessor As ElementAccessor) As Object

      ' isSettingValue picks the branch: True means the script is assigning ThousandsSeparator,
      ' and False means it is reading it.
      If (accessor.isSettingValue) Then

        ' The raw string value passes through ScriptUtils.UndoubleQuotes before it is assigned, so
        ' any change to that helper changes what reaches the application.
        Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim application = accessor.prev.result.Obj
        application.ThousandsSeparator = value
        ' After a write, the result is the application subject itself rather than the new
        ' separator, so later steps in the chain still operate on the application.
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else

        Dim application = accessor.prev.result.Obj
        Dim thousandsSeparator = application.ThousandsSeparator
        ' CStr converts whatever the property returns into a String before StringType.Result wraps
        ' it.
        accessor.result = StringType.Result(CStr(thousandsSeparator))
        accessor.resolved = True

      End If

      Return accessor.result

    End Function
  End Class

End Class
