' Supplies a constant element for the OfficeMsoLanguageIDType subject that evaluates to a fixed
' integer. The class is exported through MEF as an IElementResolver. InitializeMetadata registers
' one action_noparam flagged Constant, which takes only parameterless accessors and whose Execute
' wraps the hexadecimal literal with IntegerType.Result, writes it to accessor.result and sets
' accessor.resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Returns constant value for language 'Albanian'
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDAlbanianResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' set return and parameter types in constructor
    Dim action = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoLanguageIDAlbanian"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoLanguageIDType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' Dotted lowercase id with the subject segment "msolanguageid" followed by the lowercased
      ' Name.
      Return "office.msolanguageid.msolanguageidalbanian"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      ' The subject and result ids passed here repeat the resolver's SubjectTypeIds and
      ' ResultTypeIds and need to stay in step with them.
      MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      ' handles 0 params
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' No scope, context or resolver data is read, so every call yields the same integer.
      Dim value = IntegerType.Result(&H41C) ' 1052
      accessor.result = value
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
