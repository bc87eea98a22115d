' Resolves msoAlertCancelDefault on the alert cancel type subject to the fixed integer -1. MEF
' exports the class as an IElementResolver. InitializeMetadata adds one Static action, whose base
' constructor takes the alert cancel type subject id and the integer result id. SubjectTypeIds and
' ResultTypeIds report the same ids. Execute puts the constant into the accessor after CanHandle
' confirms there are no parameters.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class msoAlertCancelDefaultResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' Static, the same as the other constant resolvers.
    Dim action As New action_noparam(ResolverActionAttributes.Static)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoAlertCancelDefault"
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
      ' A different subject from the alert button constants, so -1 here does not share a subject
      ' with values 0 through 6 there.
      Return OfficeMsoAlertCancelTypeType.Id
    End Get
  End Property


  Public Shared ReadOnly Property Id As String
    Get
      ' The parent path "office.msoalertcanceltype" plus the lowercased name.
      Return "office.msoalertcanceltype.msoalertcanceldefault"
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
      ' Accepts only the parameterless form.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Returns a negative value, -1. It is the only negative constant shown, while
      ' msoAlertCancelFifth returns 4.
      Dim res As Result = IntegerType.Result(-1)
      accessor.result = res
      ' The flag is raised after the result is assigned.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
