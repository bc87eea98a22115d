' Supplies a constant element that evaluates to the integer 0 for the OfficeMsoIconTypeType
' subject. The class is exported through MEF as an IElementResolver. InitializeMetadata registers
' one action_noparam flagged Constant, which accepts only accessors with no parameters and whose
' Execute wraps 0 with IntegerType.Result, stores it on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Returnes Icon
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoIconNoneResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' set return and parameter types in constructor
    Dim action = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoIconNone"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoIconTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' One dotted segment below "office.msoicontype", the MsoIconType resolver's id.
      Return "office.msoicontype.msoiconnone"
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
      MyBase.New("noparam", attributes, OfficeMsoIconTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      ' handles 0 params
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Zero is a real result here: resolved is still set to True, so the caller gets a resolved
      ' integer 0 rather than an unresolved accessor.
      Dim value = IntegerType.Result(0)
      accessor.result = value
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
