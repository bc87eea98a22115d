' Resolves msoAlertButtonYesNoCancel on the alert button type subject to the fixed integer 3. The
' class is exported through MEF as an IElementResolver. InitializeMetadata registers one Static
' action. Its base constructor pairs the alert button type subject id with the integer result id,
' the same ids the outer properties return. Execute stores the constant in the accessor for any
' use that CanHandle admits.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class msoAlertButtonYesNoCancelResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' This is the only action, so only the parameterless form is handled.
    Dim action As New action_noparam(ResolverActionAttributes.Static)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoAlertButtonYesNoCancel"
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
      ' The parent id followed by "msoalertbuttonyesnocancel".
      Return "office.msoalertbuttontype.msoalertbuttonyesnocancel"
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
      ' Only Has0Params makes this True.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Returns 3. The same number is returned by mfRTFResolver, but there the subject type is
      ' different.
      Dim res As Result = IntegerType.Result(3)
      accessor.result = res
      ' The flag follows the assignment, and the stored object is returned.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
