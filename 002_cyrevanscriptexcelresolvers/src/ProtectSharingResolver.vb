' Runs a workbook's ProtectSharing method from a script, passing zero to seven optional arguments.
' InitializeMetadata registers one action and declares its seven object-typed parameters in the
' order the method takes them: Filename, Password, WriteResPassword, ReadOnlyRecommended,
' CreateBackup, SharingPassword and FileFormat. Execute picks the branch that matches the number
' of arguments supplied, parses each with ScriptUtils.ParseAccessorParam and forwards them by
' position. After the call, the accessor's result is the workbook result that came in, so the
' chain stays on the workbook.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ProtectSharingResolver
  Inherits AbstractExcelResolver


  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    ' Parameters are added in call order, and Execute reads them back by position as param1
    ' through param7, so this order must match the argument order used in the calls below.
    Dim act As New action_workbook_protectsharing(CType(0, common.ResolverActionAttributes))

    Dim param0 As New ElementResolverParameter("Filename", ObjectType.Id, False)
    act.Add(param0)
    Dim param1 As New ElementResolverParameter("Password", ObjectType.Id, False)
    act.Add(param1)
    Dim param2 As New ElementResolverParameter("WriteResPassword", ObjectType.Id, False)
    act.Add(param2)
    Dim param3 As New ElementResolverParameter("ReadOnlyRecommended", ObjectType.Id, False)
    act.Add(param3)
    Dim param4 As New ElementResolverParameter("CreateBackup", ObjectType.Id, False)
    act.Add(param4)
    Dim param5 As New ElementResolverParameter("SharingPassword", ObjectType.Id, False)
    act.Add(param5)
    Dim param6 As New ElementResolverParameter("FileFormat", ObjectType.Id, False)
    act.Add(param6)

    _actions.Add(act)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "ProtectSharing"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelWorkbookType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return EmptyType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.protectsharing"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "protectsharing"
    End Get
  End Property

  Public Class action_workbook_protectsharing
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      ' The action is named workbook and maps a workbook subject to the empty result type.
      MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Only a previous result whose type ID equals the workbook type is accepted, so the action
      ' never runs against a worksheet or a chart.
      If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then Return True
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Each branch handles one exact argument count, and arguments are positional. A later
      ' argument cannot be set while an earlier one is skipped. For example, three arguments reach
      ' the Has3Params branch and become filename, password and writeResPassword.
      If (accessor.Has0Params) Then

        Dim obj = accessor.prev.result.Obj
        ' With no arguments the method is called bare, which leaves every option to the method's
        ' own defaults.
        obj.ProtectSharing()

        ' The result is the incoming workbook result rather than an empty value, so the script can
        ' keep working on the same workbook.
        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf (accessor.Has1Params) Then

        Dim obj = accessor.prev.result.Obj
        ' ParseAccessorParam turns each raw script parameter into the value passed to the method,
        ' and each argument is parsed on its own.
        Dim filename = ScriptUtils.ParseAccessorParam(accessor.param1)
        obj.ProtectSharing(filename)

        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf (accessor.Has2Params) Then

        Dim obj = accessor.prev.result.Obj
        Dim filename = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim password = ScriptUtils.ParseAccessorParam(accessor.param2)
        obj.ProtectSharing(filename, password)

        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf (accessor.Has3Params) Then

        Dim obj = accessor.prev.result.Obj
        Dim filename = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim password = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim writeResPassword = ScriptUtils.ParseAccessorParam(accessor.param3)
        obj.ProtectSharing(filename, password, writeResPassword)

        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf (accessor.Has4Params) Then

        Dim obj = accessor.prev.result.Obj
        Dim filename = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim password = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim writeResPassword = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim readOnlyRecommended = ScriptUtils.ParseAccessorParam(accessor.param4)

        obj.ProtectSharing(filename, password, writeResPassword, readOnlyRecommended)

        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf (accessor.Has5Params) Then

        Dim obj = accessor.prev.result.Obj
        Dim filename = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim password = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim writeResPassword = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim readOnlyRecommended = ScriptUtils.ParseAccessorParam(accessor.param4)
        Dim createBackup = ScriptUtils.ParseAccessorParam(accessor.param5)

        obj.ProtectSharing(filename, password, writeResPassword, readOnlyRecommended, createBackup)

        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf (accessor.Has6Params) Then
        Dim obj = accessor.prev.result.Obj
        Dim filename = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim password = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim writeResPassword = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim readOnlyRecommended = ScriptUtils.ParseAccessorParam(accessor.param4)
        Dim createBackup = ScriptUtils.ParseAccessorParam(accessor.param5)
        Dim sharingPassword = ScriptUtils.ParseAccessorParam(accessor.param6)

        obj.ProtectSharing(filename, password, writeResPassword, readOnlyRecommended, createBackup, sharingPassword)

        accessor.result = accessor.prev.result
        accessor.resolved = True

      ElseIf (accessor.Has7Params) Then
        Dim obj = accessor.prev.result.Obj
        Dim filename = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim password = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim writeResPassword = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim readOnlyRecommended = ScriptUtils.ParseAccessorParam(accessor.param4)
        Dim createBackup = ScriptUtils.ParseAccessorParam(accessor.param5)
        Dim sharingPassword = ScriptUtils.ParseAccessorParam(accessor.param6)
        Dim fileFormat = ScriptUtils.ParseAccessorParam(accessor.param7)

        ' Seven arguments is the largest count handled, matching the seven parameters declared in
        ' InitializeMetadata.
        obj.ProtectSharing(filename, password, writeResPassword, readOnlyRecommended, createBackup, sharingPassword, fileFormat)

        accessor.result = accessor.prev.result
        accessor.resolved = True

      End If

      ' If the argument count matches none of the branches, no call is made, and the accessor's
      ' result and resolved flag are returned as they were before Execute ran.
      Return accessor.result
    End Function
  End Class

End Class
