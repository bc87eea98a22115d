' Lets scripts call Consolidate on an Excel range with up to five positional arguments.
' InitializeMetadata registers a single range action and describes its parameters in the order
' Sources, Function, TopRow, LeftColumn, CreateLinks. Execute relies on that same order when it
' maps param1 to param5. CanHandle admits the action only when the previous accessor result is a
' range. Execute calls Consolidate with as many parsed arguments as the accessor carries and wraps
' the return as a generic object result.
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition
Imports cyrevan.script.reflect

<Export(GetType(IElementResolver))> _
Public Class ConsolidateResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim act1 = New action_range_consolidate(ResolverActionAttributes.None)
    ' Each parameter is typed as a generic object; the order of these Add calls must match the
    ' param1 to param5 mapping in Execute, or names and values would be paired wrongly.
    Dim idx0 As ElementResolverParameter = New ElementResolverParameter("Sources", ObjectType.Id, False)
    act1.Add(idx0)
    Dim idx1 As ElementResolverParameter = New ElementResolverParameter("Function", ObjectType.Id, False)
    act1.Add(idx1)
    Dim idx2 As ElementResolverParameter = New ElementResolverParameter("TopRow", ObjectType.Id, False)
    act1.Add(idx2)
    Dim idx3 As ElementResolverParameter = New ElementResolverParameter("LeftColumn", ObjectType.Id, False)
    act1.Add(idx3)
    Dim idx4 As ElementResolverParameter = New ElementResolverParameter("CreateLinks", ObjectType.Id, False)
    act1.Add(idx4)
    _actions.Add(act1)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "Consolidate"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelRangeType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' A generic object id, because Execute wraps the Consolidate return with ObjectType rather
      ' than a specific Excel type.
      Return ObjectType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.consolidate"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "consolidate"
    End Get
  End Property


  Public Class action_range_consolidate
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Only a range subject qualifies; CanHandle does not inspect how many arguments the accessor
      ' carries.
      If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' The branches pick the call's arity from the accessor's argument count. For example, two
      ' arguments call Consolidate(Sources, Function), and TopRow, LeftColumn and CreateLinks are
      ' left out of the call.
      If accessor.Has0Params Then
        Dim obj = accessor.prev.result.Obj
        Dim result = obj.Consolidate()
        ' The return value is wrapped as a generic object result, and resolved is set only in a
        ' branch that actually made the call.
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True

      ElseIf accessor.Has1Params Then
        Dim obj = accessor.prev.result.Obj
        ' Each argument is parsed separately through ScriptUtils.ParseAccessorParam before it is
        ' passed on positionally.
        Dim [Sources] = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim result = obj.Consolidate([Sources])
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True

      ElseIf accessor.Has2Params Then
        Dim obj = accessor.prev.result.Obj
        Dim [Sources] = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim [Function] = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim result = obj.Consolidate([Sources], [Function])
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True

      ElseIf accessor.Has3Params Then
        Dim obj = accessor.prev.result.Obj
        Dim [Sources] = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim [Function] = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim [TopRow] = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim result = obj.Consolidate([Sources], [Function], [TopRow])
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True

      ElseIf accessor.Has4Params Then
        Dim obj = accessor.prev.result.Obj
        Dim [Sources] = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim [Function] = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim [TopRow] = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim [LeftColumn] = ScriptUtils.ParseAccessorParam(accessor.param4)
        Dim result = obj.Consolidate([Sources], [Function], [TopRow], [LeftColumn])
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True

      ElseIf accessor.Has5Params Then
        Dim obj = accessor.prev.result.Obj
        Dim [Sources] = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim [Function] = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim [TopRow] = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim [LeftColumn] = ScriptUtils.ParseAccessorParam(accessor.param4)
        Dim [CreateLinks] = ScriptUtils.ParseAccessorParam(accessor.param5)
        ' All five arguments are forwarded in declaration order, ending with CreateLinks.
        Dim result = obj.Consolidate([Sources], [Function], [TopRow], [LeftColumn], [CreateLinks])
        accessor.result = ObjectType.Result(result)
        accessor.resolved = True

      End If
      ' Five is the highest arity handled. With any count no branch matches, no call is made,
      ' resolved is left as it was, and the accessor's existing result is returned.
      Return accessor.result

    End Function
  End Class

End Class
