' Lets scripts read and assign the CursorMovement setting of the Excel application as an integer.
' The exported resolver registers a single action during metadata initialization. CanHandle
' accepts only a preceding application result. Execute then either writes the setting and keeps
' the application as the chain's result, or reads it and wraps the value as an integer result. In
' both cases the accessor is marked as resolved, and the engine gets back the value it stored.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CursorMovementResolver
  Inherits AbstractExcelResolver

#Region "metadata"
   Protected Overrides Sub InitializeMetadata()
      _actions.Add(New action_application_cursormovement(Nothing))
   End Sub
   Public Overrides ReadOnly Property Name As String
      Get
         Return "CursorMovement"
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
   ''' <summary>
   ''' The key is shared with TypeId, so it is available both statically and through an instance.
   ''' </summary>
   Public Shared ReadOnly Property Id As String
      Get
         Return "excel.cursormovement"
      End Get
   End Property
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "cursormovement"
      End Get
   End Property
#End Region

#Region "action_application_cursormovement"
   Public Class action_application_cursormovement
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
      End Sub

      Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
         ' The only test is the type id of the previous element's result; the resolver, scope and
         ' context arguments play no part in it.
         If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
         If (accessor.isSettingValue) Then 'setting value
            ' On assignment, the IntegerVal form of the value goes through UndoubleQuotes, and the
            ' resulting string is passed to the late-bound setter.
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
            Dim prev As Object = accessor.prev.result.Obj
            prev.CursorMovement = val
            ' The previous result is returned, so a chain continues on the application after the
            ' write.
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim prev As Object = accessor.prev.result.Obj
            Dim o As Object = prev.CursorMovement
            ' On the read path, whatever the property returns is wrapped as an integer result.
            accessor.result = IntegerType.Result(o)
            accessor.resolved = True
         End If
         Return accessor.result
      End Function
   End Class
#End Region
End Class
