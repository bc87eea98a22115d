' Exposes the boolean DownloadComponents property on two Excel subjects, default web options and
' web options, through one resolver. InitializeMetadata registers one action per subject type.
' Each action's CanHandle accepts only its own type id, so for a given preceding result only the
' action for that type matches. The two Execute bodies are identical: an assignment writes the
' boolean and returns the subject, while a read wraps the current value as a BooleanType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DownloadComponentsResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_defaultweboptions_downloadcomponents = new action_defaultweboptions_downloadcomponents(0)  
    _actions.Add(action_defaultweboptions_downloadcomponents)
    ' The second action is registered after the default-web-options one. Both share this
    ' resolver's name and id and differ only in subject type and label.
    Dim action_weboptions_downloadcomponents = new action_weboptions_downloadcomponents(0)  
    _actions.Add(action_weboptions_downloadcomponents)
  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "DownloadComponents"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      ' Several subject type ids are reported as one comma-separated string: the
      ' default-web-options id, a comma, then the web-options id.
      Return ExcelDefaultWebOptionsType.Id + "," +ExcelWebOptionsType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return BooleanType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.downloadcomponents"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "downloadcomponents"
    End Get
  End Property

  Public Class action_defaultweboptions_downloadcomponents
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
        ' The first constructor argument labels the subject kind this action serves, alongside the
        ' subject and result type ids.
        MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' On assignment the boolean goes through ScriptUtils.UndoubleQuotes and is set on the
        ' options object. The accessor then returns that object, so a chained expression continues
        ' on it.
        Dim rightVal = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
        Dim target = accessor.prev.result.Obj
        target.DownloadComponents = rightVal
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim target as object = accessor.prev.result.Obj
        
        ' This is a late-bound read through an Object-typed variable, and the value is wrapped by
        ' BooleanType.Result.
        Dim o = target.DownloadComponents
        accessor.result = BooleanType.Result(o)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
  Public Class action_weboptions_downloadcomponents
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
        ' This action has the same pairing as the one above, but for the web options type. Its
        ' Execute matches the sibling's body line for line, so both subjects behave alike.
        MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelWebOptionsType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' The setter path mirrors the default-web-options action: the value is unquoted, assigned,
        ' and the subject result is handed back.
        Dim rightVal = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
        Dim target = accessor.prev.result.Obj
        target.DownloadComponents = rightVal
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim target as object = accessor.prev.result.Obj
        
        ' The value is read late-bound and wrapped as a boolean result, then the accessor is
        ' marked resolved.
        Dim o = target.DownloadComponents
        accessor.result = BooleanType.Result(o)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
End Class
