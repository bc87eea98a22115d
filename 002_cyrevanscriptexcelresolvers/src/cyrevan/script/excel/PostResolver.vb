' Adds a scripted "Post" call to Excel workbooks, discovered through a MEF export like the other
' resolvers. InitializeMetadata registers one workbook action with a declared DestName parameter.
' Execute calls Post on the workbook through late binding, with either no argument or the parsed
' DestName, and returns the workbook so the chain can continue.
Imports cyrevan.script.excel.resolvers
Imports cyrevan.core
Imports cyrevan.script.common

Namespace Global.cyrevan.script.excel
Namespace resolvers
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class PostResolver
  Inherits AbstractExcelResolver
  Public Overrides ReadOnly Property Name() As String
    Get
      Return "Post"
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
      Return "excel.post"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "post"
    End Get
  End Property
  Protected Overrides Sub InitializeMetadata()
    Dim act As action_workbook_post = New action_workbook_post(ResolverActionAttributes.None)
    ' Declares DestName as an object-typed parameter and attaches it to the action before the
    ' action joins _actions.
    Dim param As ElementResolverParameter = New ElementResolverParameter("DestName", ObjectType.Id, False)
    act.Add(param)
    _actions.Add(act)
  End Sub
  Public Class action_workbook_post
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)

    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Dispatches on argument count: zero arguments call Post() and one argument calls
      ' Post(destName). Any other count matches neither branch, so result and resolved are left as
      ' they were.
      If accessor.Has0Params Then
        Dim prev As Object = accessor.prev.result.Obj
        prev.Post()
        accessor.result = accessor.prev.result
        accessor.resolved = True
      ElseIf accessor.Has1Params Then
        Dim prev As Object = accessor.prev.result.Obj
        ' ParseAccessorParam turns the raw script argument into the object passed to Post.
        Dim destName As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
        prev.Post(destName)
        ' Hands back the workbook itself so that further members can be chained on it.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
End Class
End Namespace
End Namespace
