' Supplies a constant element for the OfficeMsoLanguageIDType subject that evaluates to a fixed
' integer. The class is exported through MEF as an IElementResolver. InitializeMetadata adds one
' action_noparam flagged Constant, whose CanHandle accepts only parameterless accessors and whose
' Execute wraps the hexadecimal literal with IntegerType.Result, assigns it to accessor.result and
' sets accessor.resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Returns constant value for language 'Arabic (Algeria)'
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDArabicAlgeriaResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' set return and parameter types in constructor
    Dim action = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoLanguageIDArabicAlgeria"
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
      ' The Name lowercased, under the "office.msolanguageid" prefix; TypeId returns this same
      ' string.
      Return "office.msolanguageid.msolanguageidarabicalgeria"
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
      MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' An accessor with any parameters is declined, and no other action exists here to accept it.
      If accessor.Has0Params Then Return True
      ' handles 0 params
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' The hexadecimal literal and its decimal comment need to change together; nothing else
      ' feeds the value.
      Dim value = IntegerType.Result(&H1401) '5121
      accessor.result = value
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
