' Supplies a constant element for the OfficeMsoLanguageIDType subject that evaluates to a fixed
' integer. The class is exported through MEF as an IElementResolver. One action_noparam flagged
' Constant is registered; it takes only accessors with no parameters, and its Execute wraps the
' hexadecimal literal with IntegerType.Result, stores it on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Returns constant value for language 'Arabic (Iraq)'
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDArabicIraqResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' set return and parameter types in constructor
    Dim action = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoLanguageIDArabicIraq"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Common to every msoLanguageID resolver here, which differ only in Name, Id and the literal
      ' in Execute.
      Return OfficeMsoLanguageIDType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msolanguageid.msolanguageidarabiciraq"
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
      ' A count of zero returns True; one or more returns False.
      If accessor.Has0Params Then Return True
      ' handles 0 params
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Nothing from scope or context is read; the accessor's result is set first, then resolved,
      ' then returned.
      Dim value = IntegerType.Result(&H801) ' 2049
      accessor.result = value

      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
