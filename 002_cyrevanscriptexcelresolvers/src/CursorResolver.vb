' Lets scripts read and assign the Cursor of the Excel application. The exported resolver
' registers one action, and that action accepts only a preceding application result. Execute
' branches on accessor.isSettingValue. For a write, it hands the quote-stripped value to the
' late-bound Cursor property and returns the application again. For a read, it wraps the current
' cursor as a mouse-pointer typed result, so later members can treat it as that enumeration type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CursorResolver
  Inherits AbstractExcelResolver

#Region "metadata"
   Protected Overrides Sub InitializeMetadata()
      _actions.Add(New action_application_cursor(Nothing))
   End Sub
   Public Overrides ReadOnly Property Name As String
      Get
         Return "Cursor"
      End Get
   End Property
   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelApplicationType.Id
      End Get
   End Property
   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         ' The result type is declared as the mouse-pointer type, not a plain integer, and
         ' Execute's read path wraps the value with this same type.
         Return ExcelXlMousePointerType.Id
      End Get
   End Property
   Public Shared ReadOnly Property Id As String
      Get
         Return "excel.cursor"
      End Get
   End Property
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "cursor"
      End Get
   End Property
#End Region

#Region "action_application_cursor"
   Public Class action_application_cursor
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelXlMousePointerType.Id)
      End Sub

      Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
         ' Accepts only when the preceding element resolved to the application type; anything else
         ' makes this action decline.
         If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
         If (accessor.isSettingValue) Then 'setting value
            ' Assigned values are read through AnyVal and passed through UndoubleQuotes before the
            ' late-bound assignment.
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
            Dim prev As Object = accessor.prev.result.Obj
            prev.Cursor = val
            ' Keeping the prior result means an assignment evaluates to the application, not to
            ' the new cursor value.
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim prev As Object = accessor.prev.result.Obj
            Dim o As Object = prev.Cursor
            accessor.result = ExcelXlMousePointerType.Result(o)
            accessor.resolved = True
         End If
         Return accessor.result
      End Function
   End Class
#End Region
End Class
