' Exposes a smart tag's DownloadURL as a read-only string element. The single action matches only
' when the preceding element's result is a smart tag. Execute reads the property late-bound and
' stores it on the accessor as a StringType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DownloadURLResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_smarttag_downloadurl = new action_smarttag_downloadurl(0)  
    _actions.Add(action_smarttag_downloadurl)
  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "DownloadURL"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelSmartTagType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return StringType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.downloadurl"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "downloadurl"
    End Get
  End Property

  Public Class action_smarttag_downloadurl
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
        ' There is only a read path. An assignment to this element still performs the read,
        ' because Execute never checks isSettingValue.
        MyBase.New("smarttag", attributes, ExcelSmartTagType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelSmartTagType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      Dim target as object = accessor.prev.result.Obj
     
      ' The raw value returned by the smart tag is passed straight to StringType.Result with no
      ' conversion here. The accessor is then marked resolved and the wrapped result is returned.
      Dim result = target.DownloadURL
      accessor.result = StringType.Result(result)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
