' Supplies a constant element for the OfficeMsoLanguageIDType subject that evaluates to a fixed
' integer. The class is exported through MEF as an IElementResolver. InitializeMetadata registers
' a single action_noparam flagged Constant; it accepts only parameterless accessors, and Execute
' wraps the hexadecimal literal with IntegerType.Result, writes it to accessor.result and sets
' accessor.resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Returns constant value for language 'Arabic (Egypt)'
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLanguageIDArabicEgyptResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' set return and parameter types in constructor
    Dim action = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoLanguageIDArabicEgypt"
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
      ' The lowercased Name placed under "office.msolanguageid"; TypeId hands back this same
      ' value.
      Return "office.msolanguageid.msolanguageidarabicegypt"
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

    ''' <summary>
    ''' The base action gets the "noparam" label and the same subject and result ids that this
    ''' resolver's properties report.
    ''' </summary>
    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      ' handles 0 params
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' The literal is hexadecimal and its trailing comment gives the decimal; update both
      ' together.
      Dim value = IntegerType.Result(&HC01) ' 3073
      accessor.result = value

      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
