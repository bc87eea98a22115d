' Two resolvers let script member accesses reach Excel objects: GroupResolver handles Group on a
' range or a shape range, and GrowthResolver handles Growth on a worksheet-function object. Each
' resolver builds its nested actions in InitializeMetadata and adds them to _actions. An action's
' CanHandle accepts the access by looking only at the type id of the previous accessor's result.
' Execute then calls the matching member on that result's object, wraps the return value in a
' typed result, and marks the accessor resolved. For range Group and for Growth, the number of
' supplied params picks the call form, and the params are parsed positionally with
' ScriptUtils.ParseAccessorParam.
Imports cyrevan.addins.office
Imports cyrevan.script.common
Imports System.Collections.Concurrent


''' <summary>
''' Handles Group members of range and shape range
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class GroupResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Range.Group
    ''' </summary>
    Public Class action_range_group
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The two type ids match the subject type tested in CanHandle and the ObjectType
            ' wrapper that Execute puts on the result.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the previous result's type id is checked here; the param count is not, so a
            ' call with more than four params is still accepted and then left unresolved by
            ' Execute.
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Exactly one branch runs, chosen by param count. For example, Range.Group(1, 10, 5)
            ' has three params and becomes obj.Group(Start, End, By). Arguments are positional, so
            ' By can only be given together with Start and End. With more than four params no
            ' branch matches: resolved is left unchanged and whatever accessor.result already held
            ' is returned.
            If accessor.Has0Params Then
                Dim obj = accessor.prev.result.Obj
                Dim ro = obj.Group()
                ' The return value is wrapped as a generic ObjectType, not as a range, so later
                ' accesses in the chain resolve against ObjectType.
                accessor.result = ObjectType.Result(ro)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                ' Each raw accessor param goes through the same parser before the call; param1
                ' through param4 map in order to Start, End, By and Periods.
                Dim Start = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ro = obj.Group(Start)
                accessor.result = ObjectType.Result(ro)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim Start = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim [End] = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ro = obj.Group(Start, [End])
                accessor.result = ObjectType.Result(ro)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                Dim Start = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim [End] = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim By = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ro = obj.Group(Start, [End], By)
                accessor.result = ObjectType.Result(ro)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj = accessor.prev.result.Obj
                Dim Start = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim [End] = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim By = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Periods = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ro = obj.Group(Start, [End], By, Periods)
                accessor.result = ObjectType.Result(ro)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' shape range grouping 
    ''' </summary>
    Public Class action_shaperange_group
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only a shape-range subject is accepted, so the range action and this action never
            ' both claim the same access.
            If (accessor.prev.result.TypeId = ExcelShapeRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The params are ignored entirely: Group is always called with no arguments, whatever
            ' the script passed.
            Dim obj = accessor.prev.result.Obj
            Dim ro = obj.Group

            ' Excel's ShapeRange.Group returns a single Shape, so the result is wrapped as
            ' ExcelShapeType and later accesses resolve against shape members.
            accessor.result = ExcelShapeType.Result(ro)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        Dim a_range_group = New action_range_group(ResolverActionAttributes.Default)
        ' The parameters are declared in the same order as param1 to param4 in Execute; reordering
        ' them here would mislabel the positional arguments.
        a_range_group.Add(New ElementResolverParameter("Start", ObjectType.Id, False))
        a_range_group.Add(New ElementResolverParameter("End", ObjectType.Id, False))
        a_range_group.Add(New ElementResolverParameter("By", ObjectType.Id, False))
        a_range_group.Add(New ElementResolverParameter("Periods", ObjectType.Id, False))
        _actions.Add(a_range_group)

        ' This action declares no parameters, which fits Execute ignoring any that are given.
        Dim a_shaperange_group = New action_shaperange_group(ResolverActionAttributes.Default)
        _actions.Add(a_shaperange_group)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Group"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two subject ids are comma-joined in the same order as the actions and the result
            ' ids: range with ObjectType, shape range with ExcelShapeType.
            Return String.Format("{0},{1}", ExcelRangeType.Id, ExcelShapeRangeType.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return String.Format("{0},{1}", ObjectType.Id, ExcelShapeType.Id)
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This shared constant is also what TypeId returns, so the instance and static ids
            ' cannot drift apart.
            Return "excel.group"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Key used to pick this resolver's image.
            Return "group"
        End Get
    End Property

End Class

''' <summary>
''' Handles Application.WorksheetFunction.Growth() method
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class GrowthResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Application.WorksheetFunction.Growth()
    ''' </summary>
    Public Class action_worksheetfunction_growth
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject type id here is the same one CanHandle tests; results are wrapped as the
            ' generic ObjectType.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' A call with no arguments, or with more than four, matches no branch: the accessor
            ' stays unresolved and the prior accessor.result is returned. One to four params map
            ' positionally to Growth's arguments, so Growth(a, b) becomes obj.Growth(arg1, arg2).
            If accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ro = obj.Growth(arg1)
                ' Whatever Growth returns is wrapped as ObjectType without further conversion.
                accessor.result = ObjectType.Result(ro)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ro = obj.Growth(arg1, arg2)
                accessor.result = ObjectType.Result(ro)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ro = obj.Growth(arg1, arg2, arg3)
                accessor.result = ObjectType.Result(ro)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ro = obj.Growth(arg1, arg2, arg3, arg4)
                accessor.result = ObjectType.Result(ro)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_worksheetfunction_growth(ResolverActionAttributes.Default)
        ' Arg1 to Arg4 are declared in the order Execute reads param1 to param4, and all are typed
        ' as ObjectType.
        a.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        a.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        a.Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
        a.Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Growth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A single subject id with no comma list, because this resolver has only one action.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.growth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "growth"
        End Get
    End Property

End Class
