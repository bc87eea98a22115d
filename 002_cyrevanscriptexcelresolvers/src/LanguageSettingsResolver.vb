' Maps the LanguageSettings member of an Excel application object to an Office language settings
' result for the script engine. InitializeMetadata registers a single action, which CanHandle
' admits only when the previous step's result carries the Excel application type id. Execute then
' reads LanguageSettings from the wrapped object and wraps it with the Office type rather than an
' Excel one, which is why cyrevan.script.office is imported.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class LanguageSettingsResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim application_languagesettings As New action_application_languagesettings(ResolverActionAttributes.None)
    _actions.Add(application_languagesettings)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "LanguageSettings"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelApplicationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return OfficeLanguageSettingsType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.languagesettings"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "languagesettings"
    End Get
  End Property

  Public Class action_application_languagesettings
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      ' Subject and result ids passed here match SubjectTypeIds and ResultTypeIds above, so the
      ' action's own metadata agrees with the resolver's.
      MyBase.New("application", attributes, ExcelApplicationType.Id, OfficeLanguageSettingsType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' There is no isSettingValue branch here, so this action only reads the property.
      Dim obj = accessor.prev.result.Obj
      Dim objResult = obj.LanguageSettings
      accessor.result = OfficeLanguageSettingsType.Result(objResult)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
