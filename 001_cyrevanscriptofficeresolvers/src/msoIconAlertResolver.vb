' Supplies a constant element that evaluates to the integer 2 for the OfficeMsoIconTypeType
' subject. The class is exported through MEF as an IElementResolver. InitializeMetadata registers
' one action_noparam flagged Constant, which accepts only parameterless accessors and whose
' Execute wraps 2 with IntegerType.Result, writes it to accessor.result and sets
' accessor.resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Returnes Icon
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoIconAlertResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' set return and parameter types in constructor
    Dim action = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoIconAlert"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Shared by every msoIcon constant resolver here and equal to the MsoIconType resolver's
      ' ResultTypeIds.
      Return OfficeMsoIconTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoicontype.msoiconalert"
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
      ' The "noparam" label, subject id and result id go to the base action; the two ids match
      ' this resolver's own properties.
      MyBase.New("noparam", attributes, OfficeMsoIconTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      ' handles 0 params
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' The value is 2 regardless of scope, context or resolver, none of which is read.
      Dim value = IntegerType.Result(2)
      accessor.result = value
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
