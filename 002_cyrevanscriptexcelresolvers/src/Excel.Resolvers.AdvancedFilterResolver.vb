' Runs AdvancedFilter on an Excel range reached through a script chain and returns whatever the
' call yields as a generic object. InitializeMetadata builds a single range action and attaches
' four parameter descriptors to it. The descriptors are Action, CriteriaRange, CopyToRange and
' Unique, in the order they are later passed positionally. At resolution time, CanHandle accepts
' only a range result from the previous step. Execute then picks the call shape by how many
' parameters the accessor carries.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AdvancedFilterResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Parameters are added to the action before the action is added to _actions. Their order must
    ''' match param1 to param4 in Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _reso As IElementResolverAction
        Dim _param As IElementResolverParameter

        _reso = New action_range_advancedfilter(Nothing)
        ' Action carries the Excel filter-action type id, while the other three are declared as
        ' ObjectType. The third constructor argument is False for all four.
        _param = New ElementResolverParameter("Action", ExcelXlFilterActionType.Id, False)
        _reso.Add(_param)
        _param = New ElementResolverParameter("CriteriaRange", ObjectType.Id, False)
        _reso.Add(_param)
        _param = New ElementResolverParameter("CopyToRange", ObjectType.Id, False)
        _reso.Add(_param)
        _param = New ElementResolverParameter("Unique", ObjectType.Id, False)
        _reso.Add(_param)
        _actions.Add(_reso)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AdvancedFilter"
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
            Return "excel.advancedfilter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "advancedfilter"
        End Get
    End Property

    ''' <summary>
    ''' Range subject, ObjectType result; the attributes arrive as Nothing from InitializeMetadata.
    ''' </summary>
    Public Class action_range_advancedfilter
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Has1Params to Has4Params are tested in this order, and the first true one runs. If
            ' none holds, no branch runs, resolved is left untouched and the existing
            ' accessor.result is returned.
            If accessor.Has1Params Then
                Dim subject = accessor.prev.result.Obj
                ' Each raw accessor parameter is converted by ScriptUtils.ParseAccessorParam
                ' before it is passed on to the range.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = subject.AdvancedFilter(param1)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' With two arguments, such as an action value and a criteria range, param1 and
                ' param2 are parsed and passed positionally as Action and CriteriaRange.
                Dim result = subject.AdvancedFilter(param1, param2)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result = subject.AdvancedFilter(param1, param2, param3)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' All four descriptors are passed in order: Action, CriteriaRange, CopyToRange,
                ' Unique.
                Dim result = subject.AdvancedFilter(param1, param2, param3, param4)
                ' The call's return value is wrapped as ObjectType whatever it holds, as in every
                ' other branch.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
