' Exposes the AutoText flag of Excel chart data labels to scripts, covering a single DataLabel and
' the DataLabels collection. InitializeMetadata registers one action for each subject type, and
' CanHandle picks one by the type id of the preceding result. Both actions behave the same way: a
' read wraps the late-bound AutoText value as a Boolean result, and a write assigns the value and
' returns the same label object so a chain keeps its subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AutoTextResolver
  Inherits AbstractExcelResolver

#Region " Initialization Metadata "

  Protected Overrides Sub InitializeMetadata()

    ' Registered for a single data label.
    Dim action As New action_datalabel_autotext(ResolverActionAttributes.NONE)
    Me._actions.Add(action)

    ' The collection needs its own action because CanHandle matches exactly one type id.
    Dim action2 As New action_datalabels_autotext(ResolverActionAttributes.NONE)
    Me._actions.Add(action2)

  End Sub

#End Region

#Region " Metadata "

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "AutoText"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      ' A comma-separated list with one subject for each registered action, in the order they were
      ' added.
      Return ExcelDataLabelType.Id & "," & ExcelDataLabelsType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return BooleanType.Id
    End Get
  End Property

#End Region

#Region " Resolver Actions "

  ' DataLabel Actions
  Public Class action_datalabel_autotext
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' The test is on the exact type id, so a DataLabels subject is left to the other action.
      If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' Setter
        Dim str_value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
        Dim pi_autotext As Object = accessor.prev.result.Obj
        pi_autotext.AutoText = str_value
        ' Returning the data label rather than the new value lets the expression continue on the
        ' same object.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim pi_autotext As Object = accessor.prev.result.Obj
        Dim autotext As Object = pi_autotext.AutoText
        ' The late-bound value is handed to BooleanType.Result without conversion here.
        accessor.result = BooleanType.Result(autotext)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

  ' DataLabels Actions
  Public Class action_datalabels_autotext
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Only a preceding DataLabels result is accepted, which mirrors the single-label action.
      If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' Setter
        Dim str_value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
        Dim pi_autotext As Object = accessor.prev.result.Obj
        pi_autotext.AutoText = str_value
        ' The collection is returned unchanged, so the caller can go on chaining members of
        ' DataLabels.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim pi_autotext As Object = accessor.prev.result.Obj
        Dim autotext As Object = pi_autotext.AutoText
        ' The getter is the same as the single-label one: the raw AutoText value is wrapped as a
        ' Boolean result.
        accessor.result = BooleanType.Result(autotext)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

#End Region

#Region " TypeId "
  ''' <summary>
  ''' Shadows gives this resolver its own shared key, and TypeId below returns it for access through
  ''' an instance.
  ''' </summary>
  Public Shared Shadows ReadOnly Property Id() As String
    Get
      Return "excel.autotext"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

#End Region

#Region " UI Metadata "

  ''' <summary>
  ''' The UI image key, which is Name in lower case.
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "autotext"
    End Get
  End Property

#End Region

End Class
