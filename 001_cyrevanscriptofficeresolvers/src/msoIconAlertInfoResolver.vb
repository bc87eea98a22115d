' Supplies a constant element evaluating to the integer 4, with OfficeMsoIconTypeType as subject
' and IntegerType as result. The class is exported through MEF as an IElementResolver. Its one
' registered action_noparam, flagged Constant, handles only parameterless accessors, and Execute
' wraps 4 with IntegerType.Result, puts it on the accessor and sets resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Returnes Icon
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoIconAlertInfoResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' set return and parameter types in constructor
    Dim action = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoIconAlertInfo"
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
      Return "office.msoicontype.msoiconalertinfo"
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
      ' The subject and result ids given here mirror the resolver's SubjectTypeIds and
      ' ResultTypeIds and need to change together with them.
      MyBase.New("noparam", attributes, OfficeMsoIconTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Zero parameters gives True; one or more gives False, and InitializeMetadata registers no
      ' other action to take them.
      If accessor.Has0Params Then Return True
      ' handles 0 params
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Nothing from the scope, context or resolver is read.
      Dim value = IntegerType.Result(4)
      accessor.result = value
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
