' Exposes the AutoLoad flag as a boolean that can be read and written, both on a single OLE object
' and on an OLE objects collection. The exported resolver lists both subject types and registers
' one action per subject. Each action's CanHandle accepts only its own exact type id, so at most
' one of the two matches a given previous result. The two Execute bodies are identical. Reading
' wraps the flag as a boolean; writing assigns the value and returns the owning object as the
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types
Imports cyrevan.script.common
Imports cyrevan.script.common.types

''' <summary>
''' Corresponds to excel object model  <see cref="AutoLoad"></see>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class AutoLoadResolver
   Inherits AbstractExcelResolver

   ''' <summary>
   ''' Registers two actions, one for each subject type listed in SubjectTypeIds; removing either
   ''' one drops support for that subject.
   ''' </summary>
   Protected Overrides Sub InitializeMetadata()
      Dim action_oleobject_autoload As New action_oleobject_autoload(ResolverActionAttributes.NORMAL)
      _actions.Add(action_oleobject_autoload)
      Dim action_oleobjects_autoload As New action_oleobjects_autoload(ResolverActionAttributes.NORMAL)
      _actions.Add(action_oleobjects_autoload)
   End Sub


   Public Overrides ReadOnly Property Name() As String
      Get
         Return "AutoLoad"
      End Get
   End Property

   Public Overrides ReadOnly Property SubjectTypeIds() As String
      Get
         ' Comma-joined list of both subject ids, in the same order in which the actions are
         ' registered.
         Return ExcelOLEObjectType.Id & "," & ExcelOLEObjectsType.Id
      End Get
   End Property

   Public Overrides ReadOnly Property ResultTypeIds() As String
      Get
         Return BooleanType.Id
      End Get
   End Property

   Public Shared ReadOnly Property Id() As String
      Get
         Return "excel.autoload"
      End Get
   End Property

   Public Overrides ReadOnly Property TypeId() As String
      Get
         Return Id
      End Get
   End Property

   Public Overrides ReadOnly Property ImageKeys() As String
      Get
         Return "autoload"
      End Get
   End Property

   ''' <summary>
   ''' Action for a single OLE object subject.
   ''' </summary>
   Public Class action_oleobject_autoload
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         ' The subject id here is the single-object type, paired with a boolean result id.
         MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, BooleanType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Matches the single-object type only; a collection subject gives False here and is
         ' matched by the second action instead.
         If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
            Return True
         End If

         Return False
      End Function


      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


         If accessor.isSettingValue Then
            ' The boolean value is passed through UndoubleQuotes and held as a String before the
            ' late-bound assignment receives it.
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
            Dim target As Object = accessor.prev.result.Obj
            target.AutoLoad = val
            ' Returning the previous result makes an assignment expression evaluate to the OLE
            ' object itself.
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim target As Object = accessor.prev.result.Obj
            ' The getter reads the property by late binding and wraps the value as a boolean
            ' result.
            Dim value As Object = target.AutoLoad
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
         End If

         Return accessor.result
      End Function

   End Class

   ''' <summary>
   ''' Action for the collection subject; it behaves like the single-object action but reads or sets
   ''' the property on the collection object itself.
   ''' </summary>
   Public Class action_oleobjects_autoload
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, BooleanType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Accepts only the exact collection type id.
         If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
            Return True
         End If

         Return False
      End Function


      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


         If accessor.isSettingValue Then
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
            Dim target As Object = accessor.prev.result.Obj
            ' Assigns the unquoted value to the collection's property by late binding.
            target.AutoLoad = val
            ' As in the single-object action, the previous result is passed through, so the script
            ' keeps the collection as its value.
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim target As Object = accessor.prev.result.Obj
            Dim value As Object = target.AutoLoad
            ' Reading returns the collection's value wrapped as a boolean.
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
         End If

         Return accessor.result
      End Function

   End Class
End Class
