' Exposes the AutoMargins flag of a text frame to scripts as a boolean that can be read and
' written. The exported resolver carries the element's name, id, subject and result metadata and
' registers one action. The action accepts only a previous result typed as a text frame. Its
' Execute either reads the flag or assigns a new value and passes the text frame on as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types
Imports cyrevan.script.common
Imports cyrevan.script.common.types

''' <summary>
''' Corresponds to excel object model  <see cref="AutoMargins"></see>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class AutoMarginsResolver
   Inherits AbstractExcelResolver

   ''' <summary>
   ''' Registers the only action, tying this element to text frame subjects.
   ''' </summary>
   Protected Overrides Sub InitializeMetadata()
      Dim action_textframe_automargins As New action_textframe_automargins(ResolverActionAttributes.NORMAL)
      _actions.Add(action_textframe_automargins)

   End Sub


   Public Overrides ReadOnly Property Name() As String
      Get
         Return "AutoMargins"
      End Get
   End Property

   Public Overrides ReadOnly Property SubjectTypeIds() As String
      Get
         Return ExcelTextFrameType.Id
      End Get
   End Property

   Public Overrides ReadOnly Property ResultTypeIds() As String
      Get
         Return BooleanType.Id
      End Get
   End Property

   Public Shared ReadOnly Property Id() As String
      Get
         Return "excel.automargins"
      End Get
   End Property

   Public Overrides ReadOnly Property TypeId() As String
      Get
         Return Id
      End Get
   End Property

   Public Overrides ReadOnly Property ImageKeys() As String
      Get
         Return "automargins"
      End Get
   End Property

   Public Class action_textframe_automargins
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         ' The subject and result ids must match the resolver's SubjectTypeIds and ResultTypeIds.
         MyBase.New("textframe", attributes, ExcelTextFrameType.Id, BooleanType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Exact type id comparison against the text frame type; any other subject returns False.
         If accessor.prev.result.TypeId = ExcelTextFrameType.Id Then
            Return True
         End If

         Return False
      End Function


      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


         ' The branch is chosen by whether the accessor carries an assignment.
         If accessor.isSettingValue Then
            ' The boolean value is unquoted and held as a String before the late-bound assignment.
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
            Dim target As Object = accessor.prev.result.Obj
            target.AutoMargins = val
            ' After writing, the result stays the text frame, so chained access continues on the
            ' frame rather than on the new value.
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim target As Object = accessor.prev.result.Obj
            Dim value As Object = target.AutoMargins
            ' The getter wraps the property value as a boolean result and marks the accessor
            ' resolved.
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
         End If

         Return accessor.result
      End Function

   End Class
End Class
