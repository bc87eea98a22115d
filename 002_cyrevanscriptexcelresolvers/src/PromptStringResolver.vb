Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The Export attribute makes this class available to a MEF composition container as an
''' IElementResolver, so it is found through composition rather than constructed here.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PromptStringResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' Registers the one action this resolver offers by adding it to the _actions list inherited from
  ''' AbstractExcelResolver.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_parameter_promptstring(CType(0, ResolverActionAttributes))
    Me._actions.Add(CType(action0, IElementResolverAction))
  End Sub

      Public Overrides ReadOnly Property Name() As String
          Get
              Return "PromptString"
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      ' This id must stay the same as the subject id passed to the action's base constructor and
      ' tested in CanHandle, or the subject the resolver advertises and the input it accepts would
      ' differ.
      Return ExcelParameterType.Id
    End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds() As String
          Get
              Return StringType.Id
          End Get
      End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.promptstring"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      ' The shared Id is reused here, so "excel.promptstring" can be read from the type or from an
      ' instance.
      Return Id
    End Get
      End Property

      Public Overrides ReadOnly Property ImageKeys() As String
          Get
              Return "promptstring"
          End Get
      End Property

      ''' <summary>
      ''' Serves parameter objects only and returns their prompt text.
      ''' </summary>
      Public Class action_parameter_promptstring
          Inherits ElementResolverAction

          Public Sub New(attributes As ResolverActionAttributes)
              ' The label, the attributes and the subject and result type ids are passed up, and
              ' the ids match the outer resolver's SubjectTypeIds and ResultTypeIds.
              MyBase.New("parameter", attributes, ExcelParameterType.Id, StringType.Id)
          End Sub


          ''' <summary>
          ''' Only the previous step's result type decides the outcome, and scope, context and
          ''' resolver play no part.
          ''' </summary>
          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              If accessor.prev.result.TypeId = ExcelParameterType.Id Then
                  Return True
              End If

              Return False
          End Function

          ''' <summary>
          ''' Read only: the prompt is always read, whatever isSettingValue holds.
          ''' </summary>
          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' The prompt is read from the object wrapped by the previous step, which is the same
              ' result that CanHandle checked.
              Dim obj1 = accessor.prev.result.Obj
              Dim obj2 = obj1.PromptString
              ' CStr converts the returned value before it is wrapped as a string result, the
              ' type named in ResultTypeIds.
              accessor.result = StringType.Result(CStr(obj2))
              ' Execute both stores the result on the accessor and returns it, so the caller can
              ' take it from either place.
              accessor.resolved = True
              Return accessor.result
          End Function
      End Class
  End Class
