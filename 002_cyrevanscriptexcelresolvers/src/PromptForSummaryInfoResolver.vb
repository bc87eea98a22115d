' Lets scripts read or assign the PromptForSummaryInfo setting of the Excel application object
' through the resolver chain. InitializeMetadata registers one action, which accepts a preceding
' element only when its result carries the application type id. Execute then either writes the
' script value to that object and passes the application result on, or reads the setting and wraps
' it as a Boolean result. Either way the accessor is flagged resolved and its result is returned.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class PromptForSummaryInfoResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_application_promptforsummaryinfo(CType(0, ResolverActionAttributes))
    Me._actions.Add(CType(action0, IElementResolverAction))
  End Sub

      Public Overrides ReadOnly Property Name() As String
          Get
              Return "PromptForSummaryInfo"
          End Get
      End Property

      ''' <summary>
      ''' The same application and Boolean type ids are passed to the action constructor below, so
      ''' the class metadata and the action describe one mapping.
      ''' </summary>
      Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelApplicationType.Id
    End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds() As String
          Get
              Return BooleanType.Id
          End Get
      End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.promptforsummaryinfo"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
      End Property

      Public Overrides ReadOnly Property ImageKeys() As String
          Get
              Return "promptforsummaryinfo"
          End Get
      End Property

      Public Class action_application_promptforsummaryinfo
          Inherits ElementResolverAction

          Public Sub New(attributes As ResolverActionAttributes)
              MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
          End Sub


          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                  Return True
              End If

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              If accessor.isSettingValue
        ' The value comes from BooleanVal, is converted to text with CStr and is passed through
        ' ScriptUtils.UndoubleQuotes before it is assigned to the property.
        Dim val = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
        Dim obj1 = accessor.prev.result.Obj
        obj1.PromptForSummaryInfo = val
        ' Keeping the previous result lets a later element keep working on the application object
        ' after the assignment.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim obj1 = accessor.prev.result.Obj
        Dim obj2 = obj1.PromptForSummaryInfo
        accessor.result = BooleanType.Result(obj2)
        accessor.resolved = True
      End If


              Return accessor.result
          End Function
      End Class
  End Class
