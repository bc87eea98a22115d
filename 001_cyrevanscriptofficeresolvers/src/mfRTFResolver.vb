' Resolves mfRTF on a mail format subject to the fixed integer 3. The class is exported through
' MEF as an IElementResolver. InitializeMetadata registers one Static action. That action's base
' constructor uses the mail format subject id and the integer result id, which the outer
' ResultTypeIds and SubjectTypeIds also report. A parameterless use passes CanHandle, and Execute
' then writes the constant into the accessor.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class mfRTFResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' The flag is Static, the same as for mfHTML and mfPlainText.
    Dim action As New action_noparam(ResolverActionAttributes.Static)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "mfRTF"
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
      ' Must equal the first type id passed to the action's base constructor.
      Return OfficeMailFormatType.Id
    End Get
  End Property


  Public Shared ReadOnly Property Id As String
    Get
      ' The subject path "office.mailformat" extended with "mfrtf".
      Return "office.mailformat.mfrtf"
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
      ' Only zero parameters qualify.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Returns 3. Among the mail format constants, 1 and 2 belong to mfPlainText and mfHTML.
      Dim res As Result = IntegerType.Result(3)
      accessor.result = res
      ' The result is assigned before resolved is set, and the returned value is the stored
      ' result.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
