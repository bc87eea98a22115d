' Resolves mfHTML on a mail format subject to the fixed integer 2. The exported class registers
' one Static action in InitializeMetadata. That action takes the mail format id as its subject and
' the integer id as its result, matching SubjectTypeIds and ResultTypeIds. When the element has no
' parameters, Execute stores the constant in the accessor and marks it resolved.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class mfHTMLResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' Static matches the flag on the other mail format constants.
    Dim action As New action_noparam(ResolverActionAttributes.Static)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "mfHTML"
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
      ' This is the result type of MailFormatResolver, so this constant is reached through that
      ' resolver's output.
      Return OfficeMailFormatType.Id
    End Get
  End Property


  Public Shared ReadOnly Property Id As String
    Get
      ' "office.mailformat" plus the lowercased name "mfhtml".
      Return "office.mailformat.mfhtml"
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
      ' Accepts only the bare form without parameters.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Returns 2. The sibling constants are mfPlainText with 1 and mfRTF with 3, so the three
      ' values do not collide.
      Dim res As Result = IntegerType.Result(2)
      accessor.result = res
      ' The result is set first, and then the flag.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
