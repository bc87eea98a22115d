' Exposes Excel's Application.GetOpenFilename to the script engine as a resolver that MEF
' discovers through its IElementResolver export. InitializeMetadata registers one action that
' describes five positional parameters. At run time the action accepts an element only when the
' preceding accessor produced an Excel application object. It then passes however many parameters
' the script supplied to a late-bound GetOpenFilename call on that object and stores the return
' value as a generic object result.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class GetOpenFilenameResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' The parameters are added in the order GetOpenFilename takes them because Execute passes
    ' parsed values by position: param1 fills FileFilter, param2 fills FilterIndex, and so on, so
    ' reordering these entries would mislabel them relative to the call.
    Dim action As New action_application_getopenfilename(0)
    action.Add(New ElementResolverParameter("FileFilter", ObjectType.Id, False))
    action.Add(New ElementResolverParameter("FilterIndex", ObjectType.Id, False))
    action.Add(New ElementResolverParameter("Title", ObjectType.Id, False))
    action.Add(New ElementResolverParameter("ButtonText", ObjectType.Id, False))
    action.Add(New ElementResolverParameter("MultiSelect", ObjectType.Id, False))
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "GetOpenFilename"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelApplicationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ObjectType.Id
    End Get
  End Property

  ''' <summary>
  ''' This is shared so the identifier is available without an instance, and TypeId returns the same
  ''' string so the two cannot disagree.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.getopenfilename"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "getopenfilename"
    End Get
  End Property

  Public Class action_application_getopenfilename
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The subject and result type ids given here repeat the outer resolver's SubjectTypeIds and
      ' ResultTypeIds, so changing one without the other makes the metadata and the action
      ' describe different types.
      MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Only the type id of the previous accessor's result is checked, so any parameter count
      ' passes this test, including counts that Execute has no branch for.
      If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Both locals are untyped Object, so subj.GetOpenFilename is bound at run time against the
      ' Excel object rather than checked at compile time.
      Dim subj, result

      ' Exactly one branch runs, chosen by how many parameters the script supplied, and it fills
      ' that many leading positional arguments while Excel's defaults cover the rest; for example,
      ' a call with two parameters sends only FileFilter and FilterIndex.
      If accessor.Has0Params Then
        subj = accessor.prev.result.Obj

        result = subj.GetOpenFilename()
        ' The value is wrapped as ObjectType because GetOpenFilename can return a file name
        ' string, an array of names when multiple selection is on, or False when the dialog is
        ' cancelled.
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True
      ElseIf accessor.Has1Params Then
        subj = accessor.prev.result.Obj

        Dim param1
        param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        result = subj.GetOpenFilename(
                                      param1
                                                )
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True
      ElseIf accessor.Has2Params Then
        subj = accessor.prev.result.Obj

        Dim param1, param2
        param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
        result = subj.GetOpenFilename(
                                      param1,
                                      param2
                                                )
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True
      ElseIf accessor.Has3Params Then
        subj = accessor.prev.result.Obj

        Dim param1, param2, param3
        param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
        param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
        result = subj.GetOpenFilename(
                                      param1,
                                      param2,
                                      param3
                                                )
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True
      ElseIf accessor.Has4Params Then
        subj = accessor.prev.result.Obj

        Dim param1, param2, param3, param4
        param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
        param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
        param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
        result = subj.GetOpenFilename(
                                      param1,
                                      param2,
                                      param3,
                                      param4
                                                )
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True
      ElseIf accessor.Has5Params Then
        subj = accessor.prev.result.Obj

        Dim param1, param2, param3, param4, param5
        param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
        param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
        param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
        param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
        result = subj.GetOpenFilename(
                                      param1,
                                      param2,
                                      param3,
                                      param4,
                                      param5
                                                )
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True
      End If
      ' With more than five parameters no branch matches, so accessor.result is returned as it was
      ' and resolved is left unchanged.
      Return accessor.result
    End Function
  End Class
End Class
