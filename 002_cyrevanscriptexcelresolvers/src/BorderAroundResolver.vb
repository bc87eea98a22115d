' Makes the BorderAround method of an Excel range callable from scripts with zero to four
' positional arguments. InitializeMetadata builds one action and attaches four declared
' parameters, LineStyle, Weight, ColorIndex and Color, in that order. Execute chooses the call
' form from the accessor's parameter count, converts each argument with
' ScriptUtils.ParseAccessorParam and invokes BorderAround through late binding on the range.
' Whatever the call returns is wrapped as an ObjectType result, so unlike property resolvers the
' chain continues from that return value and not from the range.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(Global.cyrevan.script.common.IElementResolver))> _
Public Class BorderAroundResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim _action_range_borderaround As New action_range_borderaround(Global.cyrevan.script.common.ResolverActionAttributes.None)
        ' Each parameter pairs a name with a type id: LineStyle and Color take ObjectType, while
        ' Weight and ColorIndex use the Excel border-weight and color-index type ids, and all four
        ' pass False as the third argument.
        Dim _action_range_borderaround_param1 As New Global.cyrevan.script.common.ElementResolverParameter("LineStyle", ObjectType.Id, False)
        _action_range_borderaround.Add(_action_range_borderaround_param1)
        Dim _action_range_borderaround_param2 As New Global.cyrevan.script.common.ElementResolverParameter("Weight", ExcelXlBorderWeightType.Id, False)
        _action_range_borderaround.Add(_action_range_borderaround_param2)
        Dim _action_range_borderaround_param3 As New Global.cyrevan.script.common.ElementResolverParameter("ColorIndex", ExcelXlColorIndexType.Id, False)
        _action_range_borderaround.Add(_action_range_borderaround_param3)
        Dim _action_range_borderaround_param4 As New Global.cyrevan.script.common.ElementResolverParameter("Color", ObjectType.Id, False)
        _action_range_borderaround.Add(_action_range_borderaround_param4)
        ' The action is added to _actions only after all four parameters are attached, so their
        ' order here is the order a consumer of the action's parameter list sees.
        _actions.Add(_action_range_borderaround)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BorderAround"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.borderaround"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "borderaround"
        End Get
    End Property

    Public Class action_range_borderaround
        Inherits Global.cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As Global.cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, Global.cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As Global.cyrevan.script.common.IElementResolver, ByVal scope As Global.cyrevan.script.common.Scope, ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As Global.cyrevan.script.common.ElementAccessor) As Boolean
            ' Only a previous result carrying ExcelRangeType.Id is accepted.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As Global.cyrevan.script.common.IElementResolver, ByVal scope As Global.cyrevan.script.common.Scope, ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As Global.cyrevan.script.common.ElementAccessor) As Object

            ' There is no isSettingValue check, so the branch depends only on how many parameters
            ' arrived; for example, two arguments take the Has2Params branch and become
            ' BorderAround(LineStyle, Weight) with ColorIndex and Color not passed.
            If accessor.Has0Params Then
                Dim _range = accessor.prev.result.Obj
                ' With no arguments the member is named without parentheses, and late binding
                ' invokes it as a call with no arguments.
                Dim _result = _range.BorderAround
                accessor.result = ObjectType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim _range = accessor.prev.result.Obj
                ' Arguments map strictly by position, with param1 going to LineStyle and later
                ' ones to Weight, ColorIndex and Color, and each is converted by
                ' ScriptUtils.ParseAccessorParam before the call.
                Dim _result = _range.BorderAround(ScriptUtils.ParseAccessorParam(accessor.param1))
                accessor.result = ObjectType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim _range = accessor.prev.result.Obj
                Dim _result = _range.BorderAround(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2))
                accessor.result = ObjectType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim _range = accessor.prev.result.Obj
                Dim _result = _range.BorderAround(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3))
                accessor.result = ObjectType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim _range = accessor.prev.result.Obj
                Dim _result = _range.BorderAround(ScriptUtils.ParseAccessorParam(accessor.param1), ScriptUtils.ParseAccessorParam(accessor.param2), ScriptUtils.ParseAccessorParam(accessor.param3), ScriptUtils.ParseAccessorParam(accessor.param4))
                accessor.result = ObjectType.Result(_result)
                accessor.resolved = True
            End If
            ' If none of the HasNParams checks is true, no branch runs, resolved is not set here,
            ' and whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class


End Class
