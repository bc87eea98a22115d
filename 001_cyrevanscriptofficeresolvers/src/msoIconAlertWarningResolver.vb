' Supplies a constant element evaluating to the integer 5, with OfficeMsoIconTypeType as subject
' and IntegerType as result. The class is exported through MEF as an IElementResolver. A single
' action_noparam flagged Constant is registered; it takes only accessors with no parameters, and
' Execute wraps 5 with IntegerType.Result, stores it on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Returnes Icon
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoIconAlertWarningResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Constant is passed here, while the MsoIconType resolver passes None for its typed Result.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    ' set return and parameter types in constructor
    Dim action = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoIconAlertWarning"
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
      Return "office.msoicontype.msoiconalertwarning"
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
      ' One or more parameters returns False, and no other action is registered to accept them.
      If accessor.Has0Params Then Return True
      ' handles 0 params
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Set on the accessor before resolved, and the accessor's result is returned rather than the
      ' local.
      Dim value = IntegerType.Result(5)
      accessor.result = value
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
