' Makes an Office subject with no arguments resolve to a value typed as the mail format type. This
' is the type that mfHTML, mfPlainText and mfRTF declare as their subject. The MEF export
' registers the class as an IElementResolver. InitializeMetadata puts the single action into the
' inherited _actions list. That action's base constructor takes the same Office and mail format
' ids that SubjectTypeIds and ResultTypeIds report.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class MailFormatResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' The flag is None, unlike the Static flag used by the three mail format constants.
    Dim action As New action_noparam(ResolverActionAttributes.None)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "MailFormat"
    End Get
  End Property

  Public Overrides ReadOnly Property [ImageKeys] As String
    Get
      Return "mailformat"
    End Get
  End Property


  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return OfficeMailFormatType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeType.Id
    End Get
  End Property


  ''' <summary>
  ''' The parent path "office" joined to "mailformat". The child constants extend this string, for
  ''' example to "office.mailformat.mfhtml".
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.mailformat"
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
      MyBase.New("noparam", attributes, OfficeType.Id, OfficeMailFormatType.Id)
    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' If any argument is given, the result is False.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' The Result has no value of its own, only the type id that the mf constants use as their
      ' subject.
      Dim res As New Result
      res.TypeId = OfficeMailFormatType.Id
      accessor.result = res
      ' The accessor is filled in before the same object is returned, so the caller and the
      ' accessor share it.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
