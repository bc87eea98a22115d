' Makes an Office subject with no arguments resolve to a value typed as the encryption provider
' detail type. The MEF Export attribute offers the class to composition as an IElementResolver.
' InitializeMetadata adds one nested action, and the outer metadata repeats the subject and result
' ids that the action passes to its base. CanHandle gates Execute, and Execute writes its Result
' into the accessor.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class EncryptionProviderDetailResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' None is passed here, while the constant resolvers that hang off this type pass Static.
    Dim action As New action_noparam(ResolverActionAttributes.None)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "EncryptionProviderDetail"
    End Get
  End Property

  Public Overrides ReadOnly Property [ImageKeys] As String
    Get
      Return "encryptionproviderdetail"
    End Get
  End Property


  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return OfficeEncryptionProviderDetailType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeType.Id
    End Get
  End Property


  ''' <summary>
  ''' Built from the parent id "office" plus the lowercased Name, and TypeId returns this same
  ''' string.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.encryptionproviderdetail"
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
      MyBase.New("noparam", attributes, OfficeType.Id, OfficeEncryptionProviderDetailType.Id)
    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Only a use with zero parameters is accepted.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' The Result holds a TypeId and no value, and that id is the subject type that
      ' encprovdetUrlResolver declares.
      Dim res As New Result
      res.TypeId = OfficeEncryptionProviderDetailType.Id
      ' The result is stored before resolved is set, and the stored object is what is returned.
      accessor.result = res
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
