' Resolves msoAlertCancelFifth on the alert cancel type subject to the fixed integer 4. The Export
' attribute makes the class available to MEF as an IElementResolver. InitializeMetadata adds its
' one Static action, built with the alert cancel type id as subject and the integer id as result,
' mirroring the outer metadata. Execute writes the constant into the accessor once CanHandle sees
' zero parameters.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class msoAlertCancelFifthResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' This is the only action registered, and it is flagged Static.
    Dim action As New action_noparam(ResolverActionAttributes.Static)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoAlertCancelFifth"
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
      ' Must stay equal to the subject id given to the action's base constructor below.
      Return OfficeMsoAlertCancelTypeType.Id
    End Get
  End Property


  Public Shared ReadOnly Property Id As String
    Get
      ' "office.msoalertcanceltype" plus "msoalertcancelfifth".
      Return "office.msoalertcanceltype.msoalertcancelfifth"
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
      MyBase.New("noparam", attributes, OfficeMsoAlertCancelTypeType.Id, IntegerType.Id)
    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Returns False when any parameter is supplied.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Returns 4. This equals msoAlertButtonYesNo's value, but the two differ by subject type,
      ' and msoAlertCancelDefault under this subject returns -1.
      Dim res As Result = IntegerType.Result(4)
      accessor.result = res
      ' The result is stored before resolved is set, and the same object is returned.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
