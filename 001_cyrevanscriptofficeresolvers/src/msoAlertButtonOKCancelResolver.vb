' Resolves msoAlertButtonOKCancel on the alert button type subject to the fixed integer 1. MEF
' exports the class as an IElementResolver. InitializeMetadata registers the one Static action,
' built with the alert button type id as subject and the integer id as result. This is the same
' pair the outer properties report. Execute fills the accessor once CanHandle sees zero
' parameters.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class msoAlertButtonOKCancelResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' This is the only registered action, so only the bare, argument-free form resolves.
    Dim action As New action_noparam(ResolverActionAttributes.Static)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoAlertButtonOKCancel"
    End Get
  End Property

  Public Overrides ReadOnly Property [ImageKeys] As String
    Get
      ' The shared "constant" image key.
      Return "constant"
    End Get
  End Property


  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAlertButtonTypeType.Id
    End Get
  End Property


  Public Shared ReadOnly Property Id As String
    Get
      ' The parent id "office.msoalertbuttontype" plus "msoalertbuttonokcancel".
      Return "office.msoalertbuttontype.msoalertbuttonokcancel"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Class action_noparam
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoAlertButtonTypeType.Id, IntegerType.Id)
    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Returns True only when Has0Params holds.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Returns 1, one above msoAlertButtonOK's 0 and one below msoAlertButtonAbortRetryIgnore's
      ' 2.
      Dim res As Result = IntegerType.Result(1)
      accessor.result = res
      ' The assignment comes before the flag, and the stored object is returned.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
