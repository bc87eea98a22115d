' Supplies a constant element evaluating to the integer 3 for the OfficeMsoIconTypeType subject.
' The class is exported through MEF as an IElementResolver. InitializeMetadata adds one
' action_noparam flagged Constant; it handles only parameterless accessors, and Execute wraps 3
' with IntegerType.Result, writes it to accessor.result and sets accessor.resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Returnes Icon
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoIconTipResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' set return and parameter types in constructor
    Dim action = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoIconTip"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Equal to the MsoIconType resolver's ResultTypeIds and shared by each msoIcon constant
      ' resolver here.
      Return OfficeMsoIconTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoicontype.msoicontip"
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
      ' A zero-parameter accessor gives True; a count of 1 or more returns False.
      If accessor.Has0Params Then Return True
      ' handles 0 params
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Nothing from scope or context is read, so the result is 3 on every call.
      Dim value = IntegerType.Result(3)
      accessor.result = value
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
