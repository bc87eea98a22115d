' Supplies a constant element for the OfficeMsoLanguageIDType subject that evaluates to a fixed
' integer. The class is exported through MEF as an IElementResolver. Its one registered
' action_noparam, flagged Constant, handles only accessors with no parameters, and Execute wraps
' the hexadecimal literal with IntegerType.Result, stores it on the accessor and flags it
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Returns constant value for language 'Arabic (Bahrain)'
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDArabicBahrainResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' set return and parameter types in constructor
    Dim action = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoLanguageIDArabicBahrain"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Shared by each msoLanguageID resolver here; the Name, Id and Execute literal are what set
      ' them apart.
      Return OfficeMsoLanguageIDType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msolanguageid.msolanguageidarabicbahrain"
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
      ' Zero parameters gives True; any other count falls through to False.
      If accessor.Has0Params Then Return True
      ' handles 0 params
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Independent of scope and context; the result is assigned before resolved and then returned
      ' from the accessor.
      Dim value = IntegerType.Result(&H3C01) ' 15361
      accessor.result = value
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
