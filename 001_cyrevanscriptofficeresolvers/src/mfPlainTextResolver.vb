' Resolves mfPlainText on a mail format subject to the fixed integer 1. The Export attribute
' registers the class as an IElementResolver. InitializeMetadata adds its one Static action, whose
' base constructor takes the mail format subject id and the integer result id. The outer
' properties report the same pair. Execute runs its fixed assignment once CanHandle has seen no
' parameters.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class mfPlainTextResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' This is the only action in _actions, so a parameterless use is the only form this resolver
    ' handles.
    Dim action As New action_noparam(ResolverActionAttributes.Static)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "mfPlainText"
    End Get
  End Property

  Public Overrides ReadOnly Property [ImageKeys] As String
    Get
      ' All constant resolvers here share the image key "constant".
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
      Return OfficeMailFormatType.Id
    End Get
  End Property


  Public Shared ReadOnly Property Id As String
    Get
      ' "office.mailformat" plus the lowercased name.
      Return "office.mailformat.mfplaintext"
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
      MyBase.New("noparam", attributes, OfficeMailFormatType.Id, IntegerType.Id)
    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Any parameter makes this return False.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Returns 1, which sits between mfHTML's 2 and mfRTF's 3 in value terms and is distinct from
      ' both.
      Dim res As Result = IntegerType.Result(1)
      accessor.result = res
      ' The flag is set after the result is assigned, and that same object is returned.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
