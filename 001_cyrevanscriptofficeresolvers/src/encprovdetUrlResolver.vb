' Resolves the name encprovdetUrl, read against an encryption provider detail subject, to the
' fixed integer 0. The MEF export makes the class available as an IElementResolver.
' InitializeMetadata registers one Static action, which is built with the same subject and result
' ids that the outer properties report. The action accepts only a parameterless use and then
' stores the constant in the accessor.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class encprovdetUrlResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' Static is used here, while EncryptionProviderDetailResolver, which produces this subject
    ' type, passes None.
    Dim action As New action_noparam(ResolverActionAttributes.Static)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "encprovdetUrl"
    End Get
  End Property

  Public Overrides ReadOnly Property [ImageKeys] As String
    Get
      ' Uses the shared image key "constant" instead of a key of its own.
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
      ' Must stay equal to the first type id given to the base constructor in action_noparam.
      Return OfficeEncryptionProviderDetailType.Id
    End Get
  End Property


  Public Shared ReadOnly Property Id As String
    Get
      ' The parent id "office.encryptionproviderdetail" followed by the lowercased Name.
      Return "office.encryptionproviderdetail.encprovdeturl"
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
      MyBase.New("noparam", attributes, OfficeEncryptionProviderDetailType.Id, IntegerType.Id)
    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' This action declines any use that passes arguments.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Each accepted use yields integer 0, whatever the scope, context or resolver.
      Dim res As Result = IntegerType.Result(0)
      accessor.result = res
      ' resolved is set only after result is assigned.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
