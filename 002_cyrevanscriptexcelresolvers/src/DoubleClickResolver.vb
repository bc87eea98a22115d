' Lets scripts invoke DoubleClick on the Excel application object as a statement that yields no
' value. The single registered action matches only when the preceding element's result is an
' application. It then calls the method and resolves to an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DoubleClickResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_application_doubleclick = new action_application_doubleclick(0)  
    _actions.Add(action_application_doubleclick)
  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "DoubleClick"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelApplicationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return EmptyType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.doubleclick"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "doubleclick"
    End Get
  End Property

  Public Class action_application_doubleclick
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
        ' EmptyType as the result type pairs this action with no value, matching what
        ' ResultTypeIds reports for the resolver.
        MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      ' Because target is declared As Object, DoubleClick is resolved late-bound at run time, and
      ' any exception it raises propagates out of Execute.
      Dim target as object = accessor.prev.result.Obj
     
      target.DoubleClick()
      ' The accessor ends up holding an empty result rather than the application object, unlike
      ' the property setters in this project, which hand their subject back.
      accessor.result = EmptyType.Result()
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
