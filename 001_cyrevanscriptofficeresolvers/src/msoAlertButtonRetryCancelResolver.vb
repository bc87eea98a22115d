' Resolves msoAlertButtonRetryCancel, on the alert button type subject, to the fixed integer 5.
' The class is exported through MEF. Its InitializeMetadata registers one Static action with the
' alert button type id as subject and the integer id as result. The outer ResultTypeIds and
' SubjectTypeIds repeat that pair. After a zero-parameter check in CanHandle, Execute writes the
' constant into the accessor.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class msoAlertButtonRetryCancelResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' Static is the only action flag this resolver uses.
    Dim action As New action_noparam(ResolverActionAttributes.Static)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoAlertButtonRetryCancel"
    End Get
  End Property

  Public Overrides ReadOnly Property [ImageKeys] As String
    Get
      ' The same image key as every other constant resolver.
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
      ' The parent id followed by "msoalertbuttonretrycancel".
      Return "office.msoalertbuttontype.msoalertbuttonretrycancel"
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
      ' Accepts only zero parameters.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Returns 5, which lies between msoAlertButtonYesNo's 4 and msoAlertButtonYesAllNoCancel's
      ' 6.
      Dim res As Result = IntegerType.Result(5)
      accessor.result = res
      ' The flag is set after the result, and the same object is returned.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
