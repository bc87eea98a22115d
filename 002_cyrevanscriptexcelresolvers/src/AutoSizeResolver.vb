' Exposes the AutoSize property of Excel text frames to scripts, and is exported through MEF as an
' IElementResolver. InitializeMetadata registers two actions, one for each subject type. For a
' given access, the action whose CanHandle accepts the type of the preceding result does the work.
' Both actions read or write AutoSize by late binding on the underlying object. A read is wrapped
' as a Boolean result for TextFrame and as an MsoAutoSize result for TextFrame2. A write hands
' back the same text frame, so a chained expression keeps its subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class AutoSizeResolver
  Inherits AbstractExcelResolver

#Region " Initialization Metadata "

  Protected Overrides Sub InitializeMetadata()

    ' The classic text frame action takes a Boolean value and produces a Boolean result.
    Dim action As New action_textframe_autosize(ResolverActionAttributes.NONE)
    Me._actions.Add(action)

    ' TextFrame2 carries an MsoAutoSize value instead of a Boolean, so it needs its own action and
    ' its own result type.
    Dim action2 As New action_textframe2_autosize(ResolverActionAttributes.NONE)
    Me._actions.Add(action2)

  End Sub

#End Region

#Region " Metadata "

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "AutoSize"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      ' A comma-separated list with one entry for each registered action, in the same order as the
      ' actions were added.
      Return ExcelTextFrameType.Id & "," & ExcelTextFrame2Type.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return BooleanType.Id & "," & OfficeMsoAutoSizeType.Id
    End Get
  End Property

#End Region

#Region " Resolver Actions "

  ' TextFrame Actions
  Public Class action_textframe_autosize
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("textframe", attributes, ExcelTextFrameType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' The choice rests only on the type id of the preceding result, so a TextFrame2 subject
      ' falls through to the other action.
      If accessor.prev.result.TypeId = ExcelTextFrameType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' Setter
        Dim str_value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
        Dim pi_autosize As Object = accessor.prev.result.Obj
        pi_autosize.AutoSize = str_value
        ' Returning the text frame rather than the assigned value lets the script keep working on
        ' the same object.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim pi_autosize As Object = accessor.prev.result.Obj
        Dim autosize As Object = pi_autosize.AutoSize
        accessor.result = BooleanType.Result(autosize)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

  ' TextFrame2 Actions
  Public Class action_textframe2_autosize
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, OfficeMsoAutoSizeType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' Setter
        Dim str_value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim pi_autosize As Object = accessor.prev.result.Obj
        pi_autosize.AutoSize = str_value
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim pi_autosize As Object = accessor.prev.result.Obj
        Dim autosize As Object = pi_autosize.AutoSize
        ' Wrapped as an MsoAutoSize result, unlike the Boolean wrapping in the TextFrame getter.
        accessor.result = OfficeMsoAutoSizeType.Result(autosize)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
#End Region

#Region " TypeId "
  ''' <summary>
  ''' Shadows hides the base Id so that each resolver has its own shared key; TypeId returns the
  ''' same string for access through an instance.
  ''' </summary>
  Public Shared Shadows ReadOnly Property Id() As String
    Get
      Return "excel.autosize"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

#End Region

#Region " UI Metadata "

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "autosize"
    End Get
  End Property

#End Region


End Class
