' Resolves msoAlertButtonYesNo on the alert button type subject to the fixed integer 4. The
' exported class registers one Static action in InitializeMetadata. That action is built with the
' alert button type id as subject and the integer id as result, matching the outer SubjectTypeIds
' and ResultTypeIds. When the use has no parameters, Execute writes the constant into the accessor
' and marks it resolved.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class msoAlertButtonYesNoResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' The Static flag is shared with the other alert button constants.
    Dim action As New action_noparam(ResolverActionAttributes.Static)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoAlertButtonYesNo"
    End Get
  End Property

  Public Overrides ReadOnly Property [ImageKeys] As String
    Get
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
      ' The type produced by MsoAlertButtonTypeResolver, so this constant is read through that
      ' resolver's value.
      Return OfficeMsoAlertButtonTypeType.Id
    End Get
  End Property


  Public Shared ReadOnly Property Id As String
    Get
      ' "office.msoalertbuttontype" plus "msoalertbuttonyesno".
      Return "office.msoalertbuttontype.msoalertbuttonyesno"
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
      ' Any argument makes this False.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Returns 4, between msoAlertButtonYesNoCancel's 3 and msoAlertButtonRetryCancel's 5.
      Dim res As Result = IntegerType.Result(4)
      accessor.result = res
      ' The result is stored before resolved is set.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
