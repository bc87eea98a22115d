' Resolves msoAlertButtonOK on the alert button type subject to the fixed integer 0. The Export
' attribute offers the class to MEF composition. InitializeMetadata adds one Static action whose
' base constructor pairs the alert button type subject id with the integer result id. The outer
' metadata properties return the same ids. For a parameterless use, Execute puts the constant into
' the accessor and flags it resolved.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class msoAlertButtonOKResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' The flag is Static, as for the other alert button constants.
    Dim action As New action_noparam(ResolverActionAttributes.Static)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoAlertButtonOK"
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
      ' Matches the subject id handed to the action's base constructor below.
      Return OfficeMsoAlertButtonTypeType.Id
    End Get
  End Property


  Public Shared ReadOnly Property Id As String
    Get
      ' "office.msoalertbuttontype" joined with the lowercased name.
      Return "office.msoalertbuttontype.msoalertbuttonok"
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
      ' Any parameter causes a False result.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Returns 0, the lowest of the seven alert button constants, which run from 0 to 6.
      Dim res As Result = IntegerType.Result(0)
      accessor.result = res
      ' The result is stored first, then the flag is set.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
